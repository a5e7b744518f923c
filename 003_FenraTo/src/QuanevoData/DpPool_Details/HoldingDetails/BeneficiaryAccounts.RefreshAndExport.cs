/*
 * Handles the refresh and export actions of the beneficiary accounts screen. Refresh branches on
 * OptionName: the pledge holding option builds a filter from the ticked pledge rows and asks for
 * pledge details; the inspection option clears seven grids and tabs and asks for beneficiary
 * accounts over a week; the remaining options build a filter from pledge or beneficiary selections
 * and ask for holding sums or stock ageing. Export compresses each of the seven grid lists,
 * serializes and gzips the set, and uploads it under a temporary name; when the upload completes,
 * the service is asked to build the export from that name. State is shared through fields: the
 * inspection refresh sets lcFileName, which the upload-complete step sends back, so an export is
 * meant to follow a refresh. Every request uses a fresh data client with its completion handler
 * attached before the async call starts.
 */
#pragma warning disable 1591

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails {
    
    
    /// <summary>
    /// BeneficiaryAccounts
    /// </summary>
    public partial class BeneficiaryAccounts : AppControls.BaseControl, AppControls.IBaseControl {

        /// <summary>
        /// Holding Button Click
        /// </summary>
        private void btnBasic_Refreshclick() {
            // The flag is set before any branch runs and is not reset in this method, even when a
            // step throws.
            refclick = true;
            try {
                System.Collections.Generic.List<Model.PledgeDetails> SelectedList;
                int i;
                string COMMA;
                System.DateTime td_GRaterdate;
                System.DateTime td_EndDate;
                int lnOwnPOA;
                int lnNewFormat;
                int lnIgRemit;
                int lnSegPool;
                Model.getExchangemaster rowMast;
                System.Collections.Generic.List<Model.GetBenMaster> SelectedListbenid;
                // A null OptionName throws here, and the catch at the end logs it and restores the
                // controls.
                if (this.OptionName.Equals("brHoldingDet1625")) {
                    // "(Not Selected)" is the text the pledge lookup shows when nothing is ticked,
                    // so this blocks a request with no pledge rows chosen.
                    if (this.lePledDpdetails.Text != "(Not Selected)") {
                        this.tcBeneficiaryfilter = string.Empty;
                        // The timer, the loading flag and the disabled controls are undone by the
                        // catch below only when a later step throws.
                        this.myFlipper.StartTimer();
                        base.IsLoading = true;
                        this.Enabledisablecontrol(false);
                        // Only rows whose NSelect is true count as selected. The result is a copy,
                        // so later ticks in the lookup do not change it.
                        SelectedList = System.Linq.Enumerable.ToList<Model.PledgeDetails>(System.Linq.Enumerable.Where<Model.PledgeDetails>(this.listPledgeDetails, p => p.NSelect.Equals(true)));
                        if (SelectedList.Count > 0) {
                            // When every row is ticked, the filter stays empty and the request is
                            // not narrowed by pledge account at all.
                            if (SelectedList.Count.Equals(this.listPledgeDetails.Count)) {
                                this.tcBeneficiaryfilter = string.Empty;
                            }
                            else {
                                // The filter is an "and" clause of OR-joined pairs. For ticks on
                                // rows A/1 and B/2 it reads " and (  (
                                // tblBencollpledgedetails.cBendpcode='A'  and
                                // tblBenCollpledgedetails.cBendpid='1' ) or ( ...'B' ... '2' )  )
                                // ".
                                this.tcBeneficiaryfilter = " and ( ";
                                for (i = 0; (i <= (SelectedList.Count - 1)); i = (i + 1)) {
                                    // "or" is appended after every pair except the last, so the
                                    // clause never ends with a dangling operator.
                                    COMMA = ((i == (SelectedList.Count - 1)) ? string.Empty : "or");
                                    // Each code and id goes through EscapeSqlLiteral before it is
                                    // placed between the single quotes.
                                    this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + (" ( tblBencollpledgedetails.cBendpcode=\'" + (EscapeSqlLiteral(SelectedList[i].CDPCODE) + ("\' " + (" and tblBenCollpledgedetails.cBendpid=\'" + (EscapeSqlLiteral(SelectedList[i].CDPID) + ("\' ) " + COMMA)))))));
                                }
                                // The closing bracket matches the " and ( " opened above. It is
                                // added only on the partial-selection path, where that opening
                                // exists.
                                this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + " ) ");
                            }
                        }
                        // Dates come from the editors' display text after year4Dig and are parsed
                        // strictly as dd/MM/yyyy in en-GB. Any other shape throws FormatException,
                        // which lands in the catch.
                        td_GRaterdate = System.DateTime.ParseExact(Helper.year4Dig(this.dtDateUpto.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        this.tdMarketdate = System.DateTime.ParseExact(Helper.year4Dig(this.dtDateMarket.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        this.loData = ServiceFactory.CreateQuanevoDataClient();
                        this.loData.GetPledgeDetailsCompleted += new System.EventHandler<FenraTo.QueryDataProxy.GetPledgeDetailsCompletedEventArgs>(this.loData_GetPledgeDetailsCompleted);
                        // Each "entire" box sends 1 with an empty code list. Otherwise it sends 0
                        // with the lookup text, which holds the comma-joined codes. A null
                        // checkbox state counts as unticked.
                        this.loData.GetPledgeDetailsAsync(td_GRaterdate, this.tdMarketdate, this.tcBeneficiaryfilter, (this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue) ? 1 : 0, this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue ? "" : this.leBranch.Text, (this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue) ? 1 : 0, this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue ? "" : this.leRegion.Text, (this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue) ? 1 : 0, this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue ? "" : this.leZone.Text);
                    }
                    else {
                        AppControls.MessageHelper.Show("Select atleast one Beneficiary ID", "Beneficiary ID problem", this.leDpdetails);
                    }
                }
                else if (this.OptionName == "brInspection2757") {
                    // The result columns are hidden on all seven grids before a new run. ColUpdate
                    // shows them again once upload results are applied.
                    this.logridbenacc.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc1.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc1.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc2.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc2.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc3.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc3.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc4.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc4.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc5.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc5.Columns["ERRORCODE"].Visible = false;
                    this.logridbenacc6.Columns["MESSAGE"].Visible = false;
                    this.logridbenacc6.Columns["ERRORCODE"].Visible = false;
                    // A new temporary name is taken on each inspection refresh.
                    // oUpload_FileUploadCompleted and CommandLink later send this same name, so
                    // they rely on this refresh having run.
                    this.lcFileName = bllBase.getFileName();
                    // The start date is reparsed from its display text, so text typed without a
                    // four-digit year is normalised through year4Dig first.
                    this.tdStartdate.DateTime = System.DateTime.ParseExact(Helper.year4Dig(this.tdStartdate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    System.DateTime tdStartdatePlus7 = this.tdStartdate.DateTime;
                    tdStartdatePlus7 = tdStartdatePlus7.AddDays(5);
                    // This works out to start + 6 − DayOfWeek, with Sunday as 0: the Saturday of
                    // the start date's week. Monday gives +5, Wednesday +3 and Sunday +6, all
                    // landing on that Saturday.
                    td_EndDate = tdStartdatePlus7.AddDays(((-1 * ((int)(this.tdStartdate.DateTime.DayOfWeek))) + 1));
                    // Only when the end editor holds exactly that Saturday is its value reparsed
                    // from display text. Any other end date is left as it is.
                    if ((this.tdEnddate.DateTime == td_EndDate)) {
                        this.tdEnddate.DateTime = System.DateTime.ParseExact(Helper.year4Dig(this.tdEnddate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    // All seven tabs are collapsed. setContainer shows only those whose result
                    // list has rows.
                    this.tabDefault.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault2.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault3.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault4.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault5.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault6.Visibility = System.Windows.Visibility.Collapsed;
                    this.tabDefault7.Visibility = System.Windows.Visibility.Collapsed;
                    // Clearing the sources means an export before the new results arrive sends
                    // empty lists rather than stale ones.
                    this.logridbenacc.ItemsSource = null;
                    this.logridbenacc1.ItemsSource = null;
                    this.logridbenacc2.ItemsSource = null;
                    this.logridbenacc3.ItemsSource = null;
                    this.logridbenacc4.ItemsSource = null;
                    this.logridbenacc5.ItemsSource = null;
                    this.logridbenacc6.ItemsSource = null;
                    // Each option box becomes 1 when ticked and 0 when unticked or null, which is
                    // the integer form the service call takes.
                    lnOwnPOA = (this.chkOwnPoa.IsChecked.GetValueOrDefault() && this.chkOwnPoa.IsChecked.HasValue) ? 1 : 0;
                    lnNewFormat = (this.chkNewFormat.IsChecked.GetValueOrDefault() && this.chkNewFormat.IsChecked.HasValue) ? 1 : 0;
                    lnIgRemit = (this.chkIgRemi.IsChecked.GetValueOrDefault() && this.chkIgRemi.IsChecked.HasValue) ? 1 : 0;
                    lnSegPool = (this.chkSingPro.IsChecked.GetValueOrDefault() && this.chkSingPro.IsChecked.HasValue) ? 1 : 0;
                    this.loData = ServiceFactory.CreateQuanevoDataClient();
                    // The combo is expected to hold getExchangemaster items. Any other item or no
                    // selection gives null and the message below.
                    rowMast = (this.cboExchange.SelectedItem as Model.getExchangemaster);
                    if ((rowMast != null)) {
                        base.IsLoading = true;
                        this.loData.getbenaccountCompleted += new System.EventHandler<FenraTo.QueryDataProxy.getbenaccountCompletedEventArgs>(this.loData_getbenaccountCompleted);
                        // The end date is passed twice, in the second and ninth positions, and the
                        // pledge-hold flag is narrowed to Int16.
                        this.loData.getbenaccountAsync(this.tdStartdate.DateTime, this.tdEnddate.DateTime, System.Convert.ToInt16((this.chkPledgehold.IsChecked.GetValueOrDefault() && this.chkPledgehold.IsChecked.HasValue) ? 1 : 0), rowMast.OPERATION, lnOwnPOA, this.lcFileName, lnNewFormat, rowMast.CODE, this.tdEnddate.DateTime, lnIgRemit, lnSegPool);
                    }
                    else AppControls.MessageHelper.Show("Invalid Exchange Selection");
                }
                else {
                    // Every other option needs at least one beneficiary picked in leDpdetails
                    // before any request is built.
                    if (this.leDpdetails.Text != "(Not Selected)") {
                        // This option filters on the pledgee DP code and id of tblClimarpledge,
                        // using the ticked pledge rows, and builds its clause the same way as the
                        // first branch.
                        if (this.OptionName == "brHoldingDet2909") {
                            this.tdMarketdate = System.DateTime.ParseExact(Helper.year4Dig(this.dtDateMarket.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            this.tcBeneficiaryfilter = string.Empty;
                            this.myFlipper.StartTimer();
                            base.IsLoading = true;
                            this.Enabledisablecontrol(false);
                            SelectedList = System.Linq.Enumerable.ToList<Model.PledgeDetails>(System.Linq.Enumerable.Where<Model.PledgeDetails>(this.listPledgeDetails, p => p.NSelect.Equals(true)));
                            if (SelectedList.Count > 0) {
                                if (SelectedList.Count.Equals(this.listPledgeDetails.Count)) {
                                    this.tcBeneficiaryfilter = string.Empty;
                                }
                                else {
                                    this.tcBeneficiaryfilter = " and ( ";
                                    for (i = 0; (i <= (SelectedList.Count - 1)); i = (i + 1)) {
                                        COMMA = ((i == (SelectedList.Count - 1)) ? string.Empty : "or");
                                        this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + (" ( tblClimarpledge.cPledgeeDpcode=\'" + (EscapeSqlLiteral(SelectedList[i].CDPCODE) + ("\' " + (" and tblClimarpledge.cPledgeeDpid=\'" + (EscapeSqlLiteral(SelectedList[i].CDPID) + ("\' ) " + COMMA)))))));
                                    }
                                    this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + " ) ");
                                }
                            }
                        }
                        else {
                            // Unlike the other branches, this date is parsed without year4Dig, so
                            // the text must already carry a four-digit year or it throws.
                            this.tdMarketdate = System.DateTime.ParseExact(this.dtDateMarketDt.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            this.tcBeneficiaryfilter = string.Empty;
                            this.myFlipper.StartTimer();
                            base.IsLoading = true;
                            this.Enabledisablecontrol(false);
                            // A fresh collection is bound to the detail grid, so rows from the
                            // previous run disappear at once.
                            this._MainCllist = new System.Collections.ObjectModel.ObservableCollection<Model.BeneficiaryholdingSC>();
                            this.grConIDDetails.ItemsSource = this._MainCllist;
                            // The filter comes from the ticked beneficiary master rows and targets
                            // Demat.Dpcode and Demat.Dpid. Full selection again leaves it empty.
                            SelectedListbenid = System.Linq.Enumerable.ToList<Model.GetBenMaster>(System.Linq.Enumerable.Where<Model.GetBenMaster>(this._Benid, p => p.NSelect.Equals(true)));
                            if (SelectedListbenid.Count > 0) {
                                if (SelectedListbenid.Count.Equals(this._Benid.Count)) {
                                    this.tcBeneficiaryfilter = string.Empty;
                                }
                                else {
                                    this.tcBeneficiaryfilter = " and ( ";
                                    for (i = 0; (i <= (SelectedListbenid.Count - 1)); i = (i + 1)) {
                                        COMMA = ((i == (SelectedListbenid.Count - 1)) ? string.Empty : "or");
                                        this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + (" ( Demat.Dpcode=\'" + (EscapeSqlLiteral(SelectedListbenid[i].CBENDPCODE) + ("\' " + (" and Demat.Dpid=\'" + (EscapeSqlLiteral(SelectedListbenid[i].CBENDPID) + ("\' ) " + COMMA)))))));
                                    }
                                    this.tcBeneficiaryfilter = (this.tcBeneficiaryfilter + " ) ");
                                }
                            }
                        }
                        // The up-to date is parsed after the filter is built, so a bad date throws
                        // only after the controls are already disabled.
                        td_GRaterdate = System.DateTime.ParseExact(Helper.year4Dig(this.dtDateUpto.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        this.loData = ServiceFactory.CreateQuanevoDataClient();
                        // Only the holding-sum and stock-ageing branches send a request. Any other
                        // option name stops after the filter and dates are prepared.
                        if ((this.OptionName.Equals("brHoldingDet334") || this.OptionName == "brHoldingDet2909")) {
                            // For option 334 this replaces the collection bound earlier with null.
                            this.grConIDDetails.ItemsSource = null;
                            this.loData.getBenholdingsumCompleted += new System.EventHandler<FenraTo.QueryDataProxy.getBenholdingsumCompletedEventArgs>(this.loData_getBenholdingsumCompleted);
                            // Rev 3.0 Optionname as last argulment added
                            this.loData.getBenholdingsumAsync((this.chkExch.IsChecked.GetValueOrDefault() && this.chkExch.IsChecked.HasValue) ? 1 : 0, this.leExch.Text, td_GRaterdate, this.tcBeneficiaryfilter, (this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue) ? 1 : 0, this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue ? "" : this.leBranch.Text, (this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue) ? 1 : 0, this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue ? "" : this.leRegion.Text, (this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue) ? 1 : 0, this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue ? "" : this.leZone.Text, this.OptionName == "brHoldingDet2909" ? System.Convert.ToDateTime(this.tdMarketdate) : this.dtDateMarketDt.DateTime, this.OptionName);
                        }
                        else if (this.OptionName.Equals("brMISReports1367")) {
                            // Stock ageing takes the same filter and location arguments as the
                            // holding sum but sends dtDateMarket's DateTime directly, without
                            // reparsing.
                            this.loData.getStockAgeingCompleted += new System.EventHandler<FenraTo.QueryDataProxy.getStockAgeingCompletedEventArgs>(this.loData_getStockAgeingCompleted);
                            this.loData.getStockAgeingAsync((this.chkExch.IsChecked.GetValueOrDefault() && this.chkExch.IsChecked.HasValue) ? 1 : 0, this.leExch.Text, td_GRaterdate, this.tcBeneficiaryfilter, (this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue) ? 1 : 0, this.chkBranchSelection.IsChecked.GetValueOrDefault() && this.chkBranchSelection.IsChecked.HasValue ? "" : this.leBranch.Text, (this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue) ? 1 : 0, this.chkEntireRegion.IsChecked.GetValueOrDefault() && this.chkEntireRegion.IsChecked.HasValue ? "" : this.leRegion.Text, (this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue) ? 1 : 0, this.chkEntireZone.IsChecked.GetValueOrDefault() && this.chkEntireZone.IsChecked.HasValue ? "" : this.leZone.Text, this.dtDateMarket.DateTime);
                        }
                    }
                    else {
                        // This message covers every option except the pledge holding and
                        // inspection ones.
                        AppControls.MessageHelper.Show("Select atleast one Beneficiary ID", "Beneficiary ID problem", this.leDpdetails);
                    }
                }
            }
            catch (System.Exception Ex) {
                // A failure anywhere in the branches is logged under this method's name, then
                // loading, controls and the timer are restored. StopTimer runs even on paths that
                // never started it.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                this.Enabledisablecontrol(true);
                this.myFlipper.StopTimer();
            }
        }
        
        /// <summary>
        /// Export Excel Button Click Legal Print
        /// </summary>
        private void btnBasic_Exportclick() {
            try {
                // The loading flag is set before any list is read and stays on while the upload
                // runs.
                base.IsLoading = true;
                // INITIALIZATION ACCOUNT LIST 
                this.mListContainer = new System.Collections.Generic.List<Model.ListContainer>();
                // INITIALIZING LIST
                this.benlist = new System.Collections.Generic.List<Model.benaccount>();
                // ASSIGNING GRID CONTENTS INTO LIST
                if ((this.logridbenacc.ItemsSource != null)) {
                    // The as-cast yields null when the grid's source is not a List<benaccount>,
                    // and that null replaces the empty list made above.
                    this.benlist = this.logridbenacc.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist2 = new System.Collections.Generic.List<Model.benaccount>();
                
                if ((this.logridbenacc1.ItemsSource != null)) {
                    this.benlist2 = this.logridbenacc1.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist3 = new System.Collections.Generic.List<Model.benaccount>();
                
                if ((this.logridbenacc2.ItemsSource != null)) {
                    this.benlist3 = this.logridbenacc2.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist4 = new System.Collections.Generic.List<Model.benaccount>();
                if ((this.logridbenacc3.ItemsSource != null)) {
                    this.benlist4 = this.logridbenacc3.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist5 = new System.Collections.Generic.List<Model.benaccount>();
                if ((this.logridbenacc4.ItemsSource != null)) {
                    this.benlist5 = this.logridbenacc4.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist6 = new System.Collections.Generic.List<Model.benaccount>();
                
                if ((this.logridbenacc5.ItemsSource != null)) {
                    this.benlist6 = this.logridbenacc5.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                this.benlist7 = new System.Collections.Generic.List<Model.benaccount>();
                if ((this.logridbenacc6.ItemsSource != null)) {
                    this.benlist7 = this.logridbenacc6.ItemsSource as System.Collections.Generic.List<Model.benaccount>;
                }
                // COMPRESSING LIST
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist)
                        });
                // All seven containers are always added in grid order, empty grids included. The
                // receiving side can therefore match them by position, as setContainer does with
                // results.
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist2)
                        });
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist3)
                        });
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist4)
                        });
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist5)
                        });
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist6)
                        });
                this.mListContainer.Add(new Model.ListContainer {
                            ListItem = DeCompressor.ExecuteCompressInByte<System.Collections.Generic.List<Model.benaccount>>(this.benlist7)
                        });
                // Each list is compressed on its own, and then the serialized container set is
                // gzipped again as a whole.
                byte[] buf = ServerSerialization.Client.Serialize(this.mListContainer);
                byte[] bufIntoGzip = DeCompressor.GetCompressedByteArray(buf);
                // GETTING TEMPORARY FILENAME
                this.tcxmlfilename = bllBase.getFileName();
                // INITIALIZING UPLOADER
                this.oUpload = new Uploader(this.tcxmlfilename, bufIntoGzip);
                // Both handlers are attached before StartUpload, so neither a fast completion nor
                // an error can be missed.
                this.oUpload.UploadError += new System.EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.oUpload_UploadError);
                this.oUpload.FileUploadCompleted += new System.EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.oUpload_FileUploadCompleted);
                // The loading text tells the user that the upload has started.
                base.LoadingText = "Data Uploading Started";
                this.oUpload.StartUpload();
            }
            catch (System.Exception Ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Upload File Complete Event
        /// </summary>
        private void oUpload_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e) {
            // Runs once the uploaded file is on the server; the export itself is requested from
            // the service below.
            base.IsLoading = true;
            // The end date is normalised from its display text again, since it may have been
            // edited after the refresh.
            this.tdEnddate.DateTime = System.DateTime.ParseExact(Helper.year4Dig(this.tdEnddate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // The grid-to-default value is fixed at 0 and is sent only as the suffix of the last
            // argument.
            int lnGrdToDefault = 0;
            // The old-format flag is 1 only when its box is ticked.
            int lnOldFormat = (this.chkOldFormat.IsChecked.GetValueOrDefault() && this.chkOldFormat.IsChecked.HasValue) ? 1 : 0;
            Model.getExchangemaster rowMast = (this.cboExchange.SelectedItem as Model.getExchangemaster);
            //// GETTING DOWNLOAD PATH
            this.tcFilepath = bllBase.getDownloadPath();
            // DECLARING EVENT HANDLERS
            this.oUpload.FileUploadCompleted -= new System.EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.oUpload_FileUploadCompleted);
            // The completion handler has already been detached above, so returning here still
            // leaves no stale subscription on the uploader.
            if ((rowMast == null)) {
                base.IsLoading = false;
                AppControls.MessageHelper.Show("Invalid Exchange Selection");
                return;
            }
            // tcxmlfilename names the uploaded data, while lcFileName is the name taken by the
            // last inspection refresh.
            this.loData = ServiceFactory.CreateQuanevoDataClient();
            this.loData.getbenfilexportCompleted += new System.EventHandler<FenraTo.QueryDataProxy.getbenfilexportCompletedEventArgs>(this.loData_getbenfilexportCompleted);
            // The last argument joins the start date and the status with '~', shaped as
            // "dd/MM/yyyy~0".
            this.loData.getbenfilexportAsync(this.tcFilepath, this.tcxmlfilename, this.tdEnddate.DateTime, rowMast.OPERATION, rowMast.CODE, lnOldFormat, this.lcFileName, (this.tdStartdate.DateTime.ToString("dd/MM/yyyy") + ("~" + lnGrdToDefault)));
        }

        private void filexc()
        {
           // A master-data client is created for each call, and the handler is attached before the
           // request so its completion is received.
           this.mClient = ServiceFactory.CreateMasterClient();
           this.mClient.getExchBookTypeComboCompleted += new System.EventHandler<FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs>(this.mClient_getExchBookTypeComboCompleted);
           // The book-type request sends a null argument.
           this.mClient.getExchBookTypeComboAsync(null);
        }
        
        /// <summary>
        /// Upload Error Event
        /// </summary>
        private void oUpload_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e) {
            // The handler detaches itself, so one uploader reports at most one error message
            // through it.
            this.oUpload.UploadError -= new System.EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.oUpload_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

    }
}

#pragma warning restore 1591
