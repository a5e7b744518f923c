/*
 * Handles the completion callbacks of the asynchronous service calls behind the ageing-across-year
 * report screen. The master-data callback decompresses a list of containers and fills the
 * exchange, branch, product, firm and beneficiary pickers; for two report options it also applies
 * saved ageing settings. The analysis callback treats status text starting with "99" as success,
 * sets header captions and bucket dates for the current tcOption, then binds grid rows for a
 * "Screen" request or prompts for a download for an "Excel" one. The save and datatable callbacks
 * restore the controls or bind the date context. Committing a new finance date under one option
 * requests settlement master data, and its completion reapplies the ageing settings. Every handler
 * detaches itself on entry, so each request must attach its handler again before calling.
 */
#region USING DIRECTIVES

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using AppControls;
using System.Linq;
using System.IO;
using Microsoft.VisualBasic;
using DevExpress.Xpf.Printing;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.LayoutControl;
using FenraTo.ServiceReference1;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using Model;
using DevExpress.Xpf.NavBar;
#endregion

namespace FenraTo
{
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        #region METHODS

        #region EVENTS
         
        /// <summary>
        /// Fills the filter pickers from one compressed response holding containers read by fixed
        /// position: 0 exchanges, 1 branches, 2 products, 3 firms, 4 a firm record whose NSelect is
        /// kept, 5 beneficiary accounts, and an optional 6 with saved settings. The service must
        /// write them in this order, because each picker reads its slot by index.
        /// </summary>
        private void loWebSrv_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            // Detaching on entry keeps a later request from running this handler twice through an
            // old subscription.
            loWebSrv.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(loWebSrv_getMasterDetailsCompleted);

            mContainer = new List<Model.ListContainer>();

            // When Execute returns false, no picker is touched and the method ends.
            if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
            {
                //Exchange
                _listExchange = DeCompressor.Execute<List<Model.getExchangemaster>>(mContainer[0].ListItem);
                ccboExchange.ItemsSource = _listExchange;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                // Each exchange item shows and stores its CODE, and every exchange starts out
                // selected.
                ccboExchange.SelectAllItems();
                

                //Branch
                _listBranch = DeCompressor.Execute<List<Model.GetBranchMaster>>(mContainer[1].ListItem);
                leBranch.ItemsSource = _listBranch;
                // The branch text is seeded from the first branch's code before all branches are
                // selected.
                leBranch.Text = _listBranch.FirstOrDefault().BRANCHCODE;
                leBranch.SelectAllItems();

                //Product
                _listProduct = DeCompressor.Execute<List<Model.GetProductMaster>>(mContainer[2].ListItem);
                ccboProdCat.ItemsSource = _listProduct;
                ccboProdCat.DisplayMember = "CPRODUCTDESCRIPTION";
                ccboProdCat.ValueMember = "CPRODUCTDESCRIPTION";
                ccboProdCat.SelectAllItems();
                

                _listFirm = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[3].ListItem);
                ccboFirm.ItemsSource = _listFirm;
                ccboFirm.ValueMember = "CUSERFIRMCODE";
                ccboFirm.DisplayMember = "CUSERFIRMCODE";

                // Selects the firm whose trimmed code equals the current company's firm number. If
                // several match, the last one stays selected; if none match, the selection is left
                // as it was.
                for (int i = 0; i <= _listFirm.Count - 1; i++)
                {
                    if (_listFirm[i].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                        ccboFirm.SelectedIndex = i;
                }


                var liz = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[4].ListItem);
                // Only the first row's NSelect is read from this container, and it is stored in
                // nTplus2ageing.
                nTplus2ageing = liz[0].NSelect;

                var liz1 = DeCompressor.Execute<List<Model.GetBenMaster>>(mContainer[5].ListItem);
                leBenDp.ItemsSource = liz1;
                leBenDp.ValueMember = "CBENDPCODE";
                leBenDp.DisplayMember = "CBENDPCODE";
                // The beneficiary picker starts on its first entry.
                leBenDp.SelectedIndex = 0;

                // Only the two debtor-creditor options apply saved settings, and only when a
                // seventh container with data came back. It is decoded with ServerSerialization
                // instead of DeCompressor, and the "as" cast passes null to Assignsetting if the
                // object is of another type.
                if ((tcOption == "brDebtorsCre1834") || (tcOption == "brDebtorsCre1837"))
                {
                    if (mContainer.Count > 6 && mContainer[6] != null && mContainer[6].ListItem != null)
                    {
                        Assignsetting(ServerSerialization.Client.Deserialize(mContainer[6].ListItem) as normalageingsetting);
                    }
                }
            }
        }

        /// <summary>
        /// Rebinds only the firm picker from a firm-master response, using the same match on
        /// CurrentCompany.Firmnumber as the master-details handler. mFirmdetails is cleared before
        /// decoding.
        /// </summary>
        private void loSrv_GetFirmMasterCompleted(object sender, DayToDayProxy.GetFirmMasterCompletedEventArgs e)
        {
            loSrv.GetFirmMasterCompleted -= new EventHandler<DayToDayProxy.GetFirmMasterCompletedEventArgs>(loSrv_GetFirmMasterCompleted);
            
            mFirmdetails = null;

            // ErrorHandle judges the transport error first, and the payload is decoded only when
            // it passes.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<Model.GetFirmMaster>>(e.Result, out mFirmdetails, true))
                {
                    ccboFirm.ItemsSource = mFirmdetails;
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                    {
                        if (mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                            ccboFirm.SelectedIndex = i;
                    }
                }
            }
        }

         
        /// <summary>
        /// After a save, this unlocks the screen, re-enables the inputs and all four buttons, and
        /// shows a success message only when the status text begins with "99". Any other prefix
        /// shows nothing. An exception is written to the error log instead of being shown.
        /// </summary>
        private void loSvc1_LD_DebtCrdtSaveCompleted(object sender, ServiceReference1.LD_DebtCrdtSaveCompletedEventArgs e)
        {
            loSvc1.LD_DebtCrdtSaveCompleted -= new EventHandler<ServiceReference1.LD_DebtCrdtSaveCompletedEventArgs>(loSvc1_LD_DebtCrdtSaveCompleted);
            try
            {
                IsLoading = false;
                EnableDisable(true);
                BtnEnableDissable(true, true, true, true);

                if (e.p_Error.Substring(0, 2) == "99")
                {
                    AppControls.MessageHelper.Show("Data Saved Successfully", "Save Data");
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the datatable response. Only a "GetDate" request binds anything: the first
        /// object from GetDates, cast to modDates, becomes the layout root's data context.
        /// </summary>
        private void loSvc1_LD_DatatableCompleted(object sender, ServiceReference1.LD_DatatableCompletedEventArgs e)
        {
            try
            {
                loSvc1.LD_DatatableCompleted -= new EventHandler<ServiceReference1.LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);

                // These checks make sure the status text has at least two characters before its
                // prefix is compared with "99".
                if (!string.IsNullOrWhiteSpace(e.p_Error) && e.p_Error.Length >= 2 && e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        lcFileName = e.Result.ZipName;

                        // A zip name starting with "01~" is shown as text and ends processing, so
                        // nothing is bound.
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            AppControls.MessageHelper.Show(lcFileName);

                            return;
                        }

                        if (e.UserState.Equals("GetDate"))
                        {
                            List<object> GetDateFor = GetDates(e.Result.ZipStream, e.Result.ZipName);

                            LayoutRoot.DataContext = GetDateFor.ElementAt(0) as modDates;
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Central handler for the analysis request. Before it looks at the result, it always
        /// clears the refresh flag, unlocks the screen, leaves only the first button enabled and
        /// stops the flipper timer, so the busy state ends even on failure. Success needs no
        /// transport error and status text longer than two characters that starts with "99".
        /// Headers are then set for the current tcOption, and rows are bound according to
        /// UserState.
        /// </summary>
        private void loSvc1_getDebtCredtAnalysisCompleted(object sender, ServiceReference1.getDebtCredtAnalysisCompletedEventArgs e)
        {
            loSvc1.getDebtCredtAnalysisCompleted -= new EventHandler<ServiceReference1.getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);

              
            lRefreshedClicked = false;
            try
            {

                IsLoading = false;
                BtnEnableDissable(true, false, false, false);
                myFlipper.StopTimer();

                if (DeCompressor.ErrorHandle(e.Error) && e.p_Error != null && e.p_Error.Length > 2 && e.p_Error.Substring(0, 2) == "99")
                {
                    // The pay-in dates overwrite the text boxes only when the service returns
                    // non-blank values.
                    if (!string.IsNullOrWhiteSpace(e.tcCashpayindate))
                        ntxtCashPayinDt.Text = e.tcCashpayindate;

                    if (!string.IsNullOrWhiteSpace(e.tcFopayindate))
                        ntxtFoPayinDt.Text = e.tcFopayindate;

                    // For this option, five column captions arrive as one pipe-separated string,
                    // split in order into ColT1 to ColT5, so at least five parts are needed. Rows
                    // are then decoded from GridData, Print is enabled and the method returns
                    // early, skipping the Result handling below. Without a pipe, control falls
                    // through to that later code.
                    if (tcOption == "brclistats2968")
                    {
                        grvwDebtCredtAgeing.CustomReportHeader = "Report : SEBI Creditors Funds Release \n Finance Position Up to :- " + dtxtFinDate.DateTime.ToString("dd/MM/yyyy");
                        if (!string.IsNullOrWhiteSpace(e.tcSebiageingdate) && e.tcSebiageingdate.Contains("|"))
                        {
                            var lcSebiageingdate = e.tcSebiageingdate.Split('|');
                            ColT1.Header = lcSebiageingdate[0];
                            ColT2.Header = lcSebiageingdate[1];
                            ColT3.Header = lcSebiageingdate[2];
                            ColT4.Header = lcSebiageingdate[3];
                            ColT5.Header = lcSebiageingdate[4];


                            // Clearing DataContext and then setting it back to _GrdHeader makes
                            // the header bindings read the new values again. ChangeHeaderTL is
                            // raised only while the context is null.
                            ChangeHeaderTL = true;
                            grdDebtCredtAnalysis.DataContext = null;
                            ChangeHeaderTL = false;
                            grdDebtCredtAnalysis.DataContext = _GrdHeader;
                            DeCompressor.Execute<List<Model.AgeingAcrossYearSC>>(e.GridData, out _lstDebtCredtAgeing, true);
                            grdDebtCredtAnalysis.ItemsSource = _lstDebtCredtAgeing;
                            navCrud.EnableButton(AppControls.ButtonType.Print, true);
                            return;
                        }
                    }

                    // For this option, twelve captions come from the pipe-separated text, so at
                    // least twelve parts are needed. The current day counts tnTotaldays1 to
                    // tnTotaldays12 are copied alongside them. Without a pipe, the header is left
                    // unchanged.
                    if (tcOption == "brDebtorsCre1834")
                    {

                        grvwDebtCredtAgeing.CustomReportHeader = "Report : Debtors - Creditors Ageing Analysis \n Finance Position Up to :- " + dtxtFinDate.DateTime.ToString("dd/MM/yyyy");

                        if (!string.IsNullOrWhiteSpace(e.tcSebiageingdate) && e.tcSebiageingdate.Contains("|"))
                        {
                            var lcSebiageingdate = e.tcSebiageingdate.Split('|');
                            _GrdHeader.tcTotaldays1 = lcSebiageingdate[0];
                            _GrdHeader.tcTotaldays2 = lcSebiageingdate[1];
                            _GrdHeader.tcTotaldays3 = lcSebiageingdate[2];
                            _GrdHeader.tcTotaldays4 = lcSebiageingdate[3];
                            _GrdHeader.tcTotaldays5 = lcSebiageingdate[4];
                            _GrdHeader.tcTotaldays6 = lcSebiageingdate[5];
                            _GrdHeader.tcTotaldays7 = lcSebiageingdate[6];
                            _GrdHeader.tcTotaldays8 = lcSebiageingdate[7];
                            _GrdHeader.tcTotaldays9 = lcSebiageingdate[8];
                            _GrdHeader.tcTotaldays10 = lcSebiageingdate[9];
                            _GrdHeader.tcTotaldays11 = lcSebiageingdate[10];
                            _GrdHeader.tcTotaldays12 = lcSebiageingdate[11];

                            _GrdHeader.tnTotaldays1 = tnTotaldays1;
                            _GrdHeader.tnTotaldays2 = tnTotaldays2;
                            _GrdHeader.tnTotaldays3 = tnTotaldays3;
                            _GrdHeader.tnTotaldays4 = tnTotaldays4;
                            _GrdHeader.tnTotaldays5 = tnTotaldays5;
                            _GrdHeader.tnTotaldays6 = tnTotaldays6;
                            _GrdHeader.tnTotaldays7 = tnTotaldays7;
                            _GrdHeader.tnTotaldays8 = tnTotaldays8;
                            _GrdHeader.tnTotaldays9 = tnTotaldays9;
                            _GrdHeader.tnTotaldays10 = tnTotaldays10;
                            _GrdHeader.tnTotaldays11 = tnTotaldays11;
                            _GrdHeader.tnTotaldays12 = tnTotaldays12;
                            ChangeHeaderTL = true;
                            grdDebtCredtAnalysis.DataContext = null;
                            ChangeHeaderTL = false;
                            grdDebtCredtAnalysis.DataContext = _GrdHeader;
                        }
                    }

                    // No text from the server is used for this option; captions are computed
                    // locally, and the header is rebound in the same way as for the other options.
                    if (tcOption == "brDebtorsCre1837")
                    {
                        // Each header shows the finance date minus that bucket's day count. For
                        // example, a count of 30 gives the date 30 days before the finance date.
                        // The day counts used here are this screen's current ones, the same
                        // values the lines below copy into the header.
                        _GrdHeader.tcTotaldays1 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays1).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays2 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays2).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays3 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays3).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays4 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays4).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays5 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays5).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays6 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays6).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays7 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays7).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays8 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays8).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays9 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays9).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays10 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays10).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays11 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays11).ToString("dd/MM/yyyy");
                        _GrdHeader.tcTotaldays12 = dtxtFinDate.DateTime.AddDays((double)-tnTotaldays12).ToString("dd/MM/yyyy");

                        _GrdHeader.tnTotaldays1 = tnTotaldays1;
                        _GrdHeader.tnTotaldays2 = tnTotaldays2;
                        _GrdHeader.tnTotaldays3 = tnTotaldays3;
                        _GrdHeader.tnTotaldays4 = tnTotaldays4;
                        _GrdHeader.tnTotaldays5 = tnTotaldays5;
                        _GrdHeader.tnTotaldays6 = tnTotaldays6;
                        _GrdHeader.tnTotaldays7 = tnTotaldays7;
                        _GrdHeader.tnTotaldays8 = tnTotaldays8;
                        _GrdHeader.tnTotaldays9 = tnTotaldays9;
                        _GrdHeader.tnTotaldays10 = tnTotaldays10;
                        _GrdHeader.tnTotaldays11 = tnTotaldays11;
                        _GrdHeader.tnTotaldays12 = tnTotaldays12;
                        ChangeHeaderTL = true;
                        grdDebtCredtAnalysis.DataContext = null;
                        ChangeHeaderTL = false;
                        grdDebtCredtAnalysis.DataContext = _GrdHeader;
                    }
                    

                    // Rows are bound only when Result is present. Because of the early return
                    // above, brclistats2968 reaches this point only when no pipe-separated
                    // captions arrived.
                    if (e.Result != null)
                    {
                        // For this option, a confirmation prompt about client details is shown
                        // when an export file name is present, before the rows are handled.
                        if (tcOption == "brNOWFrontEn2573")
                        {
                            if (e.ExportFile != null && !string.IsNullOrWhiteSpace(e.ExportFile.ZipName))
                            {
                                ConfirmationWindow cw = new ConfirmationWindow("Would you Wish To Download Blocked & Unblocked client details ?", "Confirmation Window");
                                cw.WorkDone += paraFlag =>
                                {
                                };
                                cw.Show();
                            }
                        }

                        // lcFileName keeps the result zip name. The "01~" prefix again stops
                        // processing, and the text is shown.
                        lcFileName = e.Result.ZipName;

                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            AppControls.MessageHelper.Show(lcFileName);

                            return;
                        }

                        // A "Screen" request binds rows to the grid. An "Excel" request only
                        // restores the controls and asks about the CSV download.
                        if (e.UserState.Equals("Screen"))
                        {
                            // Save is enabled for every option except brNOWFrontEn2573.
                            if( tcOption != "brNOWFrontEn2573")
                                navCrud.EnableButton(AppControls.ButtonType.Save, true);

                            lcXmlFileName = lcFileName;

                            // The two debtor-creditor options take their rows from GridData
                            // instead of Result. zipFile stays empty when there is an error or no
                            // GridData.
                            if (tcOption == "brDebtorsCre1834" || tcOption == "brDebtorsCre1837")
                            {
                                _lstDebtCredtAgeing = new List<Model.AgeingAcrossYearSC>();
                                var zipFile = new Model.clsZipFile();

                                if (e.Error == null && e.GridData != null)
                                {
                                    zipFile.ZipName = e.GridData.ZipName;
                                    zipFile.ZipStream = e.GridData.ZipStream;
                                }

                                // For 1837 the grid data is a plain list of rows. Inputs are
                                // disabled while the source is swapped, then re-enabled with all
                                // four buttons.
                                if (tcOption == "brDebtorsCre1837" && DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.AgeingAcrossYearSC>>(zipFile, out _lstDebtCredtAgeing, true))
                                {
                                    EnableDisable(false);
                                    grdDebtCredtAnalysis.ItemsSource = _lstDebtCredtAgeing;
                                    EnableDisable(true);
                                    BtnEnableDissable(true, true, true, true);
                                }

                                // For 1834 the grid data is a container list whose first container
                                // holds the rows. Preview is enabled after binding.
                                if (tcOption == "brDebtorsCre1834" && DeCompressor.ErrorHandle(e.Error))
                                {
                                    mContainer = new List<Model.ListContainer>();

                                    DeCompressor.Execute<List<Model.ListContainer>>(zipFile, e.Error, out mContainer);

                                    EnableDisable(false);
                                    _lstDebtCredtAgeing = DeCompressor.Execute<List<Model.AgeingAcrossYearSC>>(mContainer[0].ListItem);


                                    grdDebtCredtAnalysis.ItemsSource = _lstDebtCredtAgeing;
                                    EnableDisable(true);
                                    BtnEnableDissable(true, true, true, true);

                                    navCrud.EnableButton(AppControls.ButtonType.Preview, true);
                                }
                            }
                            else
                            {
                                // For the other options, the character at index 3 of the status
                                // text decides the outcome: "0" shows the no-data message, and
                                // anything else decodes and binds the rows.
                                if (e.p_Error.Substring(3, 1) != "0")
                                {
                                    // DebtCredtAnalysis returns a list whose first element is used
                                    // as the row list, both for the field and for the grid.
                                    var Result = DebtCredtAnalysis(e.Result.ZipStream, e.Result.ZipName);

                                    EnableDisable(false);
                                    _lstDebtCredtAgeing = new List<Model.AgeingAcrossYearSC>();
                                    _lstDebtCredtAgeing = Result.ElementAt(0) as List<Model.AgeingAcrossYearSC>;
                                    grdDebtCredtAnalysis.ItemsSource = Result.ElementAt(0) as List<Model.AgeingAcrossYearSC>;
                                    EnableDisable(true); 
                                    BtnEnableDissable(true, true, true, true);
                                }
                                else
                                {
                                    AppControls.MessageHelper.Show("Data does not Exist for the Criteria Specified");
                                    EnableDisable(true);
                                }
                            }

                        }
                        else if (e.UserState.Equals("Excel"))
                        {
                            // For an Excel request the controls are restored, then the user is
                            // asked about downloading the CSV file.
                            EnableDisable(true);
                            BtnEnableDissable(true, true, true, true);

                            ConfirmationWindow cw = new ConfirmationWindow("Would you Wish To Download the Csv File ?", "Confirmation Window");
                            cw.WorkDone += paraFlag =>
                            {
                            };
                            cw.Show();
                        }
                    }
                }
                else
                {
                    // On failure, only these four options show the status text; every option
                    // resets the inputs and leaves only the first button enabled.
                    if (tcOption == "brNOWFrontEn2573" || tcOption == "brDebtorsCre1834" || tcOption == "brDebtorsCre1837" || tcOption == "brclistats2968")
                    {
                        AppControls.MessageHelper.Show(e.p_Error);
                    }   

                    BtnEnableDissable(true, false, false, false);
                    EnableDisable(true);
                }
            }
            catch (Exception exc)
            {
                // An exception still unlocks the screen and re-enables the inputs before it is
                // logged.
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs only when the finance date is committed through its edit value and the option is
        /// brDebtorsCre1834. It then requests settlement master data for that date, and the screen
        /// stays marked as loading until the completion handler runs.
        /// </summary>
        private void dtpFinDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (dtxtFinDate != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
            {
                if (tcOption == "brDebtorsCre1834")
                {

                    IsLoading = true;
                    // A new client is created and its completion handler attached for each
                    // committed date change.
                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                    _MainReportProxy.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                    _MainReportProxy.getSettlementmasterAsync(9, "DebtorsCre1834", "", 0, dtxtFinDate.DateTime, null);
                }
            }
        }

        /// <summary>
        /// Reads the second container of the settlement response. If it holds bytes, it is
        /// deserialised as normalageingsetting, stored in _normalAgeing and applied through
        /// Assignsetting. IsLoading is cleared before decoding, so a failure still unlocks the
        /// screen.
        /// </summary>
        void _MainReportProxy_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
            IsLoading = false;
            try
            {

                List<Model.ListContainer> ListContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out ListContainer, true))
                {
                    // A missing or empty second container leaves the current settings untouched.
                    if(ListContainer[1].ListItem!=null && ListContainer[1].ListItem.Length>0)
                    {
                        _normalAgeing = ServerSerialization.Client.Deserialize( ListContainer[1].ListItem) as normalageingsetting;
                        Assignsetting( _normalAgeing);
                    }
                }

            }
            catch (Exception exc)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion
    }
}
