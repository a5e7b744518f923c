/*
 * Sets up one shared valuation screen differently for each menu option string, wires its toolbar
 * callbacks, and, for option "brexpindfl2541", saves, loads and exports user data. VisibleControls
 * picks a layout branch by OptionName. The "brexpindfl2541" branch seeds the lender and criteria
 * lists, requests the product master and calls FillSetting. FillSetting's asynchronous reply is
 * deserialized into _benoperation and pushed onto the controls by AssignSetting.
 * CommandSaveSetting does the reverse: it copies the controls into _benoperation and stores it
 * under the same key. ExportClick packs the lender grid and the main grid into nested compressed
 * containers and uploads them as one file.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Printing;
using TalteTra;
using Model;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for NBFCValuation.xaml
    /// </summary>
    public partial class NBFCValuation : AppControls.BaseControl
    {

        /// <summary>
        /// Each branch shows, hides, resizes and relabels XAML elements for one OptionName value;
        /// an option matching no branch keeps the layout exactly as declared in XAML.
        /// </summary>
        private void VisibleControls()
        {
            if (OptionName == "brGeneralDed114")
            {

                // The transaction date starts at today so the strike price screen opens with a
                // usable date.
                dtTransaction.EditValue = DateTime.Today;
                lytgSelectionCriteria.Visibility = Visibility.Visible;
                lytgStrikePriceDtls.Visibility = Visibility.Visible;
                lytgOtherDtls.Visibility = Visibility.Visible;

                tbNBFCVal.Header = "Strike Price";
            }
            else if (OptionName == "brSEBIQtrlyR2491")
            {
                // Save is hidden for this option, and the negative top margin lifts txtTotalFunds
                // 60 units upward next to the consideration group.
                btnbasic.ShowSave = false;
                lytgConsideras.Visibility = Visibility.Visible;
                btnbasic.Margin = new Thickness(270, 0, 0, 0);
                txtTotalFunds.Margin = new Thickness(10, -60, 0, 0);

                tbNBFCVal.Header = "SEBI Qtrly";
            }
            else if (OptionName == "brexpindfl2541")
            {
                cboExchangeBooktype.Width = 150;
                cboExchangeBooktype2.Width = 150;
                cboExchBkSebimtf.Width = 150;
                // Chained assignment: the Visible value flows right to left, so all three elements
                // are set to Visible.
                lblParSq.Visibility = lytgSelectionCriteria.Visibility = lblExcBktSebimtf.Visibility = Visibility.Visible;
                lytgAccDetails.Visibility = layoutItem2.Visibility = Visibility.Collapsed;

                lytgSebiMTFDtls.Visibility = lytgSqOffSettlement.Visibility = Visibility.Visible;
                lytgProduct.Visibility = laySelec.Visibility = txtTotalFunds.Visibility = Visibility.Visible;
                grdSebiMTF.Width = 400;
                grdSebiMTF.Height = 150;

                // The last two lender codes carry a numeric prefix such as "04-"; ExportClick
                // trims these back to their first two characters before upload.
                Lender.Add(new FinsourceSC { CCLIENTCODE = "OWN" });
                Lender.Add(new FinsourceSC { CCLIENTCODE = "NBFC" });
                Lender.Add(new FinsourceSC { CCLIENTCODE = "SCB" });
                Lender.Add(new FinsourceSC { CCLIENTCODE = "04-Issuance of Commercial Paper" });
                Lender.Add(new FinsourceSC { CCLIENTCODE = "05-Unsecured Long term loan from Promoters and Directors" });

                // Display and value both use CCLIENTCODE, so the lookup's selected value is the
                // code text itself, not a separate key.
                leLenderCode.DisplayMember = "CCLIENTCODE";
                leLenderCode.ValueMember = "CCLIENTCODE";
                leLenderCode.ItemsSource = Lender;
                dtFinanceDt.EditValue = dtTransaction.EditValue = dtPreviousDt.EditValue = DateTime.Today;
                dtxtTransactionDate.EditValue = dtMktDt.EditValue = DateTime.Today;
                btnbasic.ShowExport = true;
                btnbasic.ShowSave = false;


                // Besides showing the Export button, it is explicitly enabled, because the
                // "brSEBIQtrlyR2667" branch uses the same call to disable it.
                btnbasic.EnableButton(AppControls.ButtonType.Export, true);

                // The loading indicator is raised before the remote calls; the settings reply
                // handler lowers it again.
                IsLoading = true;
                SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                SysSupportSrv.getProductMasterAsync(null);
                SysSupportSrv.getProductMasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);

                // Fixed list of valuation switches; each switch's Criteria text is both what the
                // user sees and what CommandSaveSetting stores.
                List<GetMarRiskMonitor> oCriteria = new List<GetMarRiskMonitor>();
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "Apply ELM Rate" });
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "Ignore Previous Trades" });
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "New Format" });
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "Include Repledgestocks" });
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "Actual Ledger Method" });
                oCriteria.Add(new GetMarRiskMonitor { Criteria = "Use Agreement Number" });

                
                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";

                cboSelectionCriteria.ItemsSource = oCriteria;
                // Indexes 0 and 2 preselect "Apply ELM Rate" and "New Format" as defaults; saved
                // settings applied later by AssignSetting can replace them.
                cboSelectionCriteria.SelectedItems.Add(oCriteria[0]);
                cboSelectionCriteria.SelectedItems.Add(oCriteria[2]);
                
                tbCollateral.Visibility = tbLedger.Visibility = Visibility.Visible;
                tbStartDt.Visibility = tbFDRCollateral.Visibility = Visibility.Visible;
                // Explicit tab order walks the first date, its button and exchange lookup, then
                // the second date, its button and lookup.
                dtTransaction.TabIndex = 1;
                dateBtn1.TabIndex = 2;
                cboExchBkSebimtf.TabIndex = 3;
                dtxtTransactionDate.TabIndex = 4;
                dateBtn2.TabIndex = 5;
                cboExchangeBooktype2.TabIndex = 6;
                tbNBFCVal.Header = "SEBI MTF";

                // The Settings button is shown, and FillSetting asks for stored defaults; until
                // the asynchronous reply arrives, the defaults set above stay on screen.
                btnbasic.ShowSettings = true;
                FillSetting();
            }

            else if (OptionName == "brSEBIQtrlyR2667")
            {
                cboExchangeBooktype.Width = 250;
                cboExchangeBooktype.PopupMinHeight = 200;
                cboExchangeBooktype.IsEnabled = true;
                cboExchangeBooktype2.ShowTemplate = MyLookUp.TemplateList.EXCHGRPVal;
                // These lines detach PopupClosed handlers for this option. Removing a handler that
                // was never attached has no effect in C#.
                cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
                cboExchangeBooktype2.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype2_PopupClosed);
                cboSquareOffExch.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype2_PopupClosed);

                lytgSelectionCriteria.Visibility = layLedgerDt.Visibility = lblSquareOffExch.Visibility = lblMTFValFac.Visibility = lblManValFac.Visibility = lytgSqOffSettlement.Visibility = Visibility.Visible;
                tbCollateral.Visibility = lytgProduct.Visibility = lblProductCr.Visibility = Visibility.Visible;
                lytgAccDetails.Visibility = lblTransactionDt.Visibility = dateBtn2.Visibility = Visibility.Collapsed;
                txtTotalFunds.Visibility = Visibility.Collapsed;
                // The same lookups are relabeled so this option reads as a main exchange and a
                // square-off exchange with a previous-date picker.
                lblExchBooktype.Label = "Main Exch/Booktype";
                lblSquareOffExch.Label = "Sq. Off Exch/Booktype";
                lygMarket.Header = "Previous Date Selection";
                lblMarketDt.Label = "Previous Dt.";

                cboExchangeBooktype2.DisplayMember = "EXCHGRPVal";
                cboSquareOffExch.DisplayMember = "EXCHGRPVal";
                cboExchangeBooktype.DisplayMember = "EXCHGRPVal";

                btnbasic.ShowRefresh = true;
                btnbasic.ShowInfo = true;
                btnbasic.ShowExportToExcel = false;

                IsLoading = true;
                SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                SysSupportSrv.getProductMasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);
                SysSupportSrv.getProductMasterAsync(null);
                dtxtTransactionDate.EditValue = dtMktDt.EditValue = DateTime.Today;
                // The ledger date defaults to two days after the current moment, e.g. run on the
                // 10th it shows the 12th.
                dtLedger.EditValue = DateTime.Now.AddDays(2);
                btnbasic.Margin = new Thickness(-165, 10, 0, 0);
                lygMarket.Width = 500;
                tbNBFCVal.Header = "SEBI Qtrly - 1";
                tbCollateral.Header = "SEBI Qtrly - 2";

                // Export stays disabled for this option; ActionFunction only assigns ExportFunc
                // for "brexpindfl2541" anyway.
                btnbasic.EnableButton(AppControls.ButtonType.Export, false);

            }
            else if (OptionName == "brSEBIQtrlyR2693")
            {
                // The non-eligible scrips layout keeps only selection criteria, product and the
                // transaction date; the market date group is hidden entirely.
                cboExchangeBooktype.Width = 250;
                cboExchangeBooktype.PopupMinHeight = 200;
                cboExchangeBooktype.IsEnabled = true;
                lytgSelectionCriteria.Visibility = Visibility.Visible;
                lytgProduct.Visibility = lblOdinfile.Visibility = Visibility.Visible;
                lytgAccDetails.Visibility = layLedgerDt.Visibility = lblProductCr.Visibility = Visibility.Collapsed;

                lygMarket.Visibility = Visibility.Collapsed;
                txtTotalFunds.Visibility = Visibility.Collapsed;

                btnbasic.ShowRefresh = true;
                btnbasic.ShowInfo = true;
                btnbasic.ShowSave = false;

                btnbasic.ShowExportToExcel = false;
                IsLoading = true;
                SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                SysSupportSrv.getProductMasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);
                SysSupportSrv.getProductMasterAsync(null);
                dtxtTransactionDate.EditValue = DateTime.Today;
                tbNBFCVal.Header = "SEBI MTF Non-Eligible Scrips";

            }
            else if (OptionName == "brSEBIQtrlyR2819")
            {
                // The mismatch position layout hides almost every group and reuses the ledger date
                // field, relabeled "Pending Payin", which defaults to today.
                lytgSelectionCriteria.Visibility = Visibility.Visible;
                dateBtn1.Visibility = layoutItem2.Visibility = lytgProduct.Visibility = lytgSqOffSettlement.Visibility = Visibility.Collapsed;
                lytgAccDetails.Visibility = lytgOtherDtls.Visibility = lytgStrikePriceDtls.Visibility = Visibility.Collapsed;
                lytgSebiMTFDtls.Visibility = Visibility.Collapsed;
                lytgConsideras.Visibility = Visibility.Collapsed;
                laySelec.Visibility = Visibility.Collapsed;
                dtTransaction.Visibility = layLedgerDt.Visibility = Visibility.Visible;
                layLedgerDt.Label = "Pending Payin";

                btnbasic.ShowRefresh = true;
                btnbasic.ShowInfo = true;
                btnbasic.ShowSave = false;

                btnbasic.ShowExportToExcel = false;

                IsLoading = true;
                dtLedger.EditValue = DateTime.Today;

                tbNBFCVal.Header = "SEBI MTF Ben Mismatch Positon";
            }

        }

        /// <summary>
        /// Binds toolbar buttons to handlers; each lambda ignores the handler's outcome and reports
        /// true. Only "brexpindfl2541" gets an Export handler.
        /// </summary>
        private void ActionFunction()
        {
            btnbasic.RefreshFunc = () => { RefreshClick(); return true; };
            btnbasic.SaveFunc = () => { SaveClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            if (OptionName == "brexpindfl2541")
                btnbasic.ExportFunc = () => { ExportClick(); return true; };
            btnbasic.ExportToExcelFunc = () => { ExportExcel(); return true; };
            // The Settings button's result is whatever CommandSaveSetting returns, which is true
            // on every path.
            btnbasic.SettingsFunc = () => CommandSaveSetting();
        }

        /// <summary>
        /// The Yes reply captures the current controls into _benoperation, serializes it and stores
        /// it under the "brexpindfl2541" key. The No reply deletes the stored default. Cancel
        /// changes nothing. All three paths clear IsLoading and return true.
        /// </summary>
        private bool CommandSaveSetting()
        {
            IsLoading = true;
            ErrorWindow.Result Msg = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (Msg == ErrorWindow.Result.Yes)
            {
                // IsChecked is a nullable bool, so comparing with true maps an indeterminate
                // (null) state to false.
                _benoperation.nPartialsqoff = chkParSq.IsChecked == true;

                if (cboSelectionCriteria.SelectedItems != null)
                {
                    if (cboSelectionCriteria.SelectedItems.Count > 0)
                    {
                        // The string is rebuilt only when at least one item is selected; with
                        // nothing selected the previously loaded value is kept. Example: picking
                        // the first and third criteria gives "Apply ELM Rate;New Format;" with a
                        // trailing semicolon.
                        _benoperation.tcselection = string.Empty;
                        for (int i = 0; i <= cboSelectionCriteria.SelectedItems.Count - 1; i++)
                        {
                            _benoperation.tcselection += (cboSelectionCriteria.SelectedItems[i] as GetMarRiskMonitor).Criteria.ToString() + ";";
                        }
                    }
                }
                _benoperation.tcproduct = cboProduct.Text;
                // Only settlement rows whose NSelect flag is set are stored, so the saved list
                // records the user's ticked exchanges and booktypes.
                _benoperation.tcsettelementex1 = ((List<getSettlementMaster>)cboExchangeBooktype.ItemsSource).Where(obj => obj.NSelect).ToList();
                // The second exchange list is captured only when its lookup shows text; otherwise
                // tcsettelementex2 keeps whatever value it already had.
                if (!string.IsNullOrWhiteSpace(cboExchangeBooktype2.Text))
                    _benoperation.tcsettelementex2 = ((List<getSettlementMaster>)cboExchangeBooktype2.ItemsSource).Where(obj => obj.NSelect).ToList();
                byte[] newContents = ServerSerialization.Client.Serialize(_benoperation);
                new CommonAsyncMethods().SaveDefSetting("brexpindfl2541", newContents);

            }
            else if (Msg == ErrorWindow.Result.No)
                new CommonAsyncMethods().DeleteeDefSetting("brexpindfl2541");
            IsLoading = false;
            return true;
        }
        /// <summary>
        /// Requests the stored setting for the "brexpindfl2541" form key; OptionType is passed
        /// through unchanged and defaults to empty.
        /// </summary>
        private void FillSetting(string OptionType = "")
        {
            loWebSrv = ServiceFactory.CreateQuanevoDataClient();
            loWebSrv.getFormAssignSettingAsync(DateTime.Now, "brexpindfl2541", OptionType);
            loWebSrv.getFormAssignSettingCompleted += new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);
        }

        /// <summary>
        /// Handles the settings reply: it clears the loading flag, unhooks itself and decompresses
        /// the payload. A saved setting is applied only when the reply holds exactly one container
        /// with a non-null item.
        /// </summary>
        void loWebSrv_getFormAssignSettingCompleted(object sender, getFormAssignSettingCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.ListContainer> lstContainer = null;
            lstContainer = new List<ListContainer>();
            // Unhooking stops this handler from running again when a later reply arrives on the
            // same client.
            loWebSrv.getFormAssignSettingCompleted -= new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);

            if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lstContainer))
            {
                if (lstContainer != null)
                {
                    if ((lstContainer.Count == 1) && lstContainer[0] != null)
                        if (lstContainer[0].ListItem != null)
                        {
                            // The "as" cast yields null if the payload is not a benoperation, and
                            // AssignSetting then leaves every control untouched.
                            _benoperation = ServerSerialization.Client.Deserialize(lstContainer[0].ListItem) as Model.benoperation;
                            AssignSetting();
                        }
                }
            }
        }

        /// <summary>
        /// Restores saved choices onto the controls. Only non-null text values overwrite the
        /// current ones, so missing fields keep their on-screen defaults.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                chkParSq.IsChecked = _benoperation.nPartialsqoff;
                if (_benoperation.tcselection != null)
                {
                    // The saved semicolon-joined criteria string, trailing semicolon included, is
                    // written back as the lookup's text.
                    cboSelectionCriteria.Text = _benoperation.tcselection;
                }
                if (_benoperation.tcproduct != null)
                {
                    cboProduct.Text = _benoperation.tcproduct;
                }
                DisableCtrl(this, _benoperation.DisableCtrl, "brexpindfl2541", "chkParSq");

                // When the saved DisableCtrl flag is set, the two exchange lookups, product and
                // criteria are locked, so users keep the stored defaults.
                cboExchangeBooktype.IsEnabled = !_benoperation.DisableCtrl;
                cboExchangeBooktype2.IsEnabled = !_benoperation.DisableCtrl;
                cboProduct.IsEnabled = !_benoperation.DisableCtrl;
                cboSelectionCriteria.IsEnabled = !_benoperation.DisableCtrl;
            }
        }

        /// <summary>
        /// Builds the export upload from both grids; it stops early with a message only when the
        /// main grid has no data source.
        /// </summary>
        private void ExportClick()
        {
            if (grNBFCVal.ItemsSource == null)
            {
                MessageHelper.Show("No Data found for Export", "No Data");
                return;
            }

            IsLoading = true;
            LoadingText = "Preparing Data";
            List<Model.ListContainer> lstSebiData = new List<ListContainer>();
            List<Model.FinsourceSC> lstFinance = new List<FinsourceSC>();
            string ccode;
            // Iterates over a copy of the lender grid rows and builds new objects, so trimming
            // codes and names never changes the rows on screen.
            foreach (Model.FinsourceSC item in ((ObservableCollection<FinsourceSC>)grdSebiMTF.ItemsSource).ToList<FinsourceSC>())
            {
                ccode = item.CCLIENTCODE;
                if (!string.IsNullOrWhiteSpace(ccode))
                {
                    // Prefixed codes are cut to their first two characters, e.g. "04-Issuance of
                    // Commercial Paper" becomes "04", while "OWN" stays as is.
                    if (ccode.Contains("04-") || ccode.Contains("05-"))
                        ccode = item.CCLIENTCODE.Substring(0, 2);
                }
                // Names are forced to exactly 30 characters: "ABC" becomes "ABC" plus 27 spaces,
                // and a 40-character name keeps only its first 30.
                lstFinance.Add(new FinsourceSC()
                {
                    CCLIENTCODE = ccode,
                    CCLIENTNAME = item.CCLIENTNAME.PadRight(30).Substring(0, 30),
                    NTOTALAMOUNT = item.NTOTALAMOUNT
                });
            }

            // Container order is fixed: index 0 holds the compressed lender list and index 1 the
            // compressed main grid rows.
            lstSebiData.Add(new ListContainer()
            {
                ListItem = DeCompressor.ExecuteCompressInByte<List<Model.FinsourceSC>>(lstFinance),
            });

            lstSebiData.Add(new ListContainer()
            {
                ListItem = DeCompressor.ExecuteCompressInByte<List<Model.SebiMTFSC>>((List<Model.SebiMTFSC>)grNBFCVal.ItemsSource),
            });

            // The container list is compressed again as a whole, so each list inside is compressed
            // twice.
            byte[] GzpData = DeCompressor.ExecuteCompressInByte<List<Model.ListContainer>>(lstSebiData);

            // A new GUID in the name gives each export its own file, e.g. "SebiMTFDtls_" followed
            // by the GUID and ".txt".
            string FileName = "SebiMTFDtls_" + Guid.NewGuid().ToString() + ".txt";

            oUpload = new Uploader(FileName, GzpData);

            // Error and completion handlers are attached before StartUpload so neither outcome is
            // missed.
            oUpload.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUpload_UploadError);
            oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
            LoadingText = "Data Uploading Started";
            oUpload.StartUpload();

        }

        /// <summary>
        /// Unhooks itself from objUploader's completion event; its catch clears IsLoading and logs
        /// the exception message, stack trace and method name.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {

            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
            }
            catch (Exception ex)
            {
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

    }
}
