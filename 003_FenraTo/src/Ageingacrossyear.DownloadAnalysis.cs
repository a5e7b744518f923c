/*
 * Drives a debit/credit ageing analysis screen. It validates the active-client figure and derives
 * the ageing period from the financial date. It labels the ageing bucket column headers and
 * exchanges data with a remote service. FillGridRecordsForDebtCreditAnalysis reads dozens of
 * controls into a positional string array, sends it through the shared ServiceProxy, and loads the
 * XML reply into two grids. Each download method first creates a ServiceClient and attaches a
 * completion handler, then starts the async call. On success, the handler saves the returned zip
 * bytes through a SaveFileDialog and can unzip and open the saved file. autoAgeingDate only wires
 * handlers, so header labels change only after dtxtFinDate loses focus.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using AppControls;

using FenraTo.ServiceReference1;
using TalteTra;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using Model;
using System.Xml.Linq;
using System.Data;
namespace FenraTo
{
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        #region Events

        #endregion
        #region Ageing Across Year Save Load  Events

        private void dtpFinDate_LostFocus(Object sender, DevExpress.Xpf.Editors.Validation.ValidateEventArgs e)
        {
            // Copies the chosen date into dtxtMarketDate so the market date follows the financial
            // date. The cast throws InvalidCastException if the sender is not a DateEdit.
            dtxtMarketDate.DateTime = ((DevExpress.Xpf.Editors.DateEdit)sender).DateTime;
        }


        #endregion #region Ageing Across Year Save Load  Events

        #region Debit Credit Analysis Events

        /// <summary>
        /// Builds the period sent to the server: Sdate from the April that starts dtxtFinDate's financial year, Edate
        /// equal to dtxtFinDate itself. It is called several times per fill, and each call reads
        /// the control again.
        /// </summary>
        public modDates fnGetDate()
        {
            modDates obj_modDates = new modDates();
            // The start date is 1 April of the financial year that contains dtxtFinDate. A date in
            // January to March takes the April of the previous year, e.g. 15-02-2024
            // yields Sdate 01-04-2023 and Edate 15-02-2024. The pattern "dd/MM/yyyy" fixes the
            // parse so it does not depend on culture.
            obj_modDates.Sdate = DateTime.ParseExact("01/04/" + (dtxtFinDate.DateTime.Month >= 4 ? dtxtFinDate.DateTime.Year : dtxtFinDate.DateTime.Year - 1).ToString("0000") + "", "dd/MM/yyyy", null);
            // Edate is not truncated to midnight, so any time part in the control is kept;
            // parames[3] formats it with HH:mm:ss and would show that time.
            obj_modDates.Edate = dtxtFinDate.DateTime;
            return obj_modDates;
        }

        /// <summary>
        /// This event occurs when ActiveClient SEBI is Validated. Here the ActiveClient SEBI is checked
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        public void ntxtActiveClients_Validate(Object sender, DevExpress.Xpf.Editors.Validation.ValidateEventArgs e)
        {
            // There are three outcomes. "12.5" is accepted. "0" or "-3" fail the greater-than-zero
            // rule. "abc" fails TryParse, which parses with the current culture's number format.
            double lnActiveClients = 0;
            if (e.Value != null)
            {
                if (Double.TryParse(e.Value.ToString(), out lnActiveClients) == false)
                {
                    e.IsValid = false;
                    e.ErrorContent = "Value should be Numeric";
                }
                else if (lnActiveClients <= 0)
                {
                    e.IsValid = false;
                    e.ErrorContent = "Value should be greater than zero";
                }
                else
                {
                    e.IsValid = true;
                    e.ErrorContent = "";
                }
            }
            else
            {
                // A null value is rejected, but no ErrorContent is set, so this handler supplies
                // no message text in that case.
                e.IsValid = false;
            }
        }


        public void autoAgeingDate()
        {
            // The array is captured by the LostFocus delegate and by every header delegate. Each
            // LostFocus overwrites its five entries, and the header delegates read whatever values
            // are current when layout runs.
            DateTime[] arrPrevDays = new DateTime[5];
            dtxtFinDate.LostFocus += delegate(object senderd, RoutedEventArgs eventArgs)
            {
                DateTime dDummyDate1 = ((DevExpress.Xpf.Editors.DateEdit)senderd).DateTime;
                // The flipper value is used as a count of days in AddDays, not months. With date
                // 15-06-2024 and value 30, entries 1 to 4 become 16-05-2024, 16-04-2024,
                // 17-03-2024 and 16-02-2024.
                double nv_PrevMonths = Convert.ToDouble(myFlipper.EditValue);
                // Entry 0 is 1 April one year before the start of the financial year that holds
                // the date. A June 2024 date gives 2023/04/01, and a February 2024 date goes two
                // years back to 2022/04/01. The string is parsed by Convert.ToDateTime with the
                // current culture.
                if (Convert.ToInt32(dDummyDate1.Month) >= 4)
                {
                    arrPrevDays[0] = Convert.ToDateTime(Convert.ToString(dDummyDate1.AddYears(-1).Year) + "/04/01");
                    arrPrevDays[1] = dDummyDate1.AddDays(-nv_PrevMonths);
                    arrPrevDays[2] = dDummyDate1.AddDays(-(nv_PrevMonths * 2));
                    arrPrevDays[3] = dDummyDate1.AddDays(-(nv_PrevMonths * 3));
                    arrPrevDays[4] = dDummyDate1.AddDays(-(nv_PrevMonths * 4));

                }
                else
                {
                    arrPrevDays[0] = Convert.ToDateTime(Convert.ToString(dDummyDate1.AddYears(-2).Year) + "/04/01");
                    arrPrevDays[1] = dDummyDate1.AddDays(-nv_PrevMonths);
                    arrPrevDays[2] = dDummyDate1.AddDays(-(nv_PrevMonths * 2));
                    arrPrevDays[3] = dDummyDate1.AddDays(-(nv_PrevMonths * 3));
                    arrPrevDays[4] = dDummyDate1.AddDays(-(nv_PrevMonths * 4));
                }
                // The header presenter is disabled and its text is rewritten on every
                // LayoutUpdated pass, so the label survives re-layout. The cast assumes the
                // presenter is a TextEdit and throws otherwise. With the example above, Col20
                // reads "01-04-2023 - 16-05-2024".
                Col20.HeaderPresenter.IsEnabled = false;
                Col20.HeaderPresenter.LayoutUpdated += delegate(object senderl, EventArgs el)
                {
                    ((TextEdit)Col20.HeaderPresenter).Text = string.Format("{0} - {1}", arrPrevDays[0].ToString("dd-MM-yyyy"), arrPrevDays[1].AddDays(0).ToString("dd-MM-yyyy"));
                };
                // The margin defaults to 65. It drops to 50 only in the branch where neither
                // nchkCreateDt nor nchkTrnDt is checked.
                layoutFlip.Margin = new Thickness(0, 65, 0, 0);
                Col20_new.BestWidth = 110;
                Col20_new1.BestWidth = 110;
                Col20_new.HeaderPresenter.IsEnabled = false;
                // Each later bucket starts one day after the previous boundary, so adjacent ranges
                // do not share a day. Col20_new reads "17-05-2024-16-04-2024" in the example,
                // running backwards in time.
                Col20_new.HeaderPresenter.LayoutUpdated += delegate(object senderl, EventArgs el)
                {
                    ((TextEdit)Col20_new.HeaderPresenter).Text = string.Format("{0}-{1}", arrPrevDays[1].AddDays(1).ToString("dd-MM-yyyy"), arrPrevDays[2].ToString("dd-MM-yyyy"));
                };
                Col20_new1.HeaderPresenter.IsEnabled = false;
                Col20_new1.HeaderPresenter.LayoutUpdated += delegate(object senderl, EventArgs el)
                {
                    ((TextEdit)Col20_new1.HeaderPresenter).Text = string.Format("{0}-{1}", arrPrevDays[2].AddDays(1).ToString("dd-MM-yyyy"), arrPrevDays[3].ToString("dd-MM-yyyy"));
                };
                // Taking both branches together, Col21 is labelled when either checkbox is
                // checked. Col22 gets its "Over-" label only when nchkTrnDt is checked.
                if (nchkCreateDt.IsChecked == true)
                {
                    Col21.HeaderPresenter.IsEnabled = false;
                    Col21.HeaderPresenter.LayoutUpdated += delegate(object senders, EventArgs es)
                    {
                        ((TextEdit)Col21.HeaderPresenter).Text = string.Format("{0}-{1}", arrPrevDays[3].AddDays(1).ToString("dd-MM-yyyy"), arrPrevDays[4].ToString("dd-MM-yyyy"));
                    };
                    if (nchkTrnDt.IsChecked == true)
                    {
                        Col22.HeaderPresenter.IsEnabled = false;
                        Col22.HeaderPresenter.LayoutUpdated += delegate(object senderz, EventArgs ez)
                        {
                            ((TextEdit)Col22.HeaderPresenter).Text = string.Format("Over-{0}", arrPrevDays[4].ToString("dd-MM-yyyy"));
                        };
                    }

                }

                else
                {
                    if (nchkTrnDt.IsChecked == true)
                    {
                        Col21.HeaderPresenter.IsEnabled = false;
                        Col21.HeaderPresenter.LayoutUpdated += delegate(object senders, EventArgs es)
                        {
                            ((TextEdit)Col21.HeaderPresenter).Text = string.Format("{0}-{1}", arrPrevDays[3].AddDays(1).ToString("dd-MM-yyyy"), arrPrevDays[4].ToString("dd-MM-yyyy"));
                        };
                        Col22.HeaderPresenter.IsEnabled = false;
                        Col22.HeaderPresenter.LayoutUpdated += delegate(object senderz, EventArgs ez)
                        {
                            ((TextEdit)Col22.HeaderPresenter).Text = string.Format("Over-{0}", arrPrevDays[4].ToString("dd-MM-yyyy"));
                        };
                    }
                    else
                    {
                        layoutFlip.Margin = new Thickness(0, 50, 0, 0);
                    }

                }
            };
        }
        #endregion Debit Credit Analysis Events

        #region Exposure Methods

        public void BdDownloadAnalysis()
        {
            FlyouT.SettingType objst = new FlyouT.SettingType();
            // paraFlag is 0 when RunningMode is 1 and 2 for every other mode.
            if (RunningMode == 1)
            {
                objst.paraFlag = 0;
            }
            else
            {
                objst.paraFlag = 2;
            }
            ServiceClient objXmlService = new ServiceClient();
            objXmlService.SebiblocknewpurchaseCompleted += delegate(object sender, SebiblocknewpurchaseCompletedEventArgs e)
            {
                // An errored or cancelled call returns silently, with no message to the user.
                if (e.Error != null || e.Cancelled)
                    return;
                FlyouT.SettingType objs = new FlyouT.SettingType();
                if (e.Result.success)
                {
                    objs.paraFlag = 1;
                }
                else
                {
                    objs.paraFlag = -1;
                }
                // Nothing is written when the service reports failure or when the user cancels the
                // dialog. The returned bytes are written unchanged to the chosen file.
                // DeCompressor.UnZipFileOpen runs only when the confirmation box returns Ok.
                Action<bool> saveZipFile = delegate(bool paraFlag)
                {
                    if (paraFlag)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        objSFD.DefaultFileName = e.Result.ZipName;
                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter objbwr = new BinaryWriter(objSFD.OpenFile());
                            objbwr.Write(e.Result.ZipStream);
                            objbwr.Close();
                            ErrorWindow.Result objtype = MessageHelper.Show("File Downloaded Successfully", "Download Data", MsgBoxBtnType.OK);
                            if (objtype == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                };
                saveZipFile(e.Result.success);
            };
            // The completion handler is attached before the async call starts, so the reply cannot
            // arrive unhandled. Each call uses a new ServiceClient.
            objXmlService.SebiblocknewpurchaseAsync(objst);
        }

        public void BdDownloadAnalysisWithCriteria()
        {
            // ccboExchange.EditValue must be non-null here; ToString on null throws before any
            // request is built.
            int exchangegrpid = FenraTo.ServiceProxy.FnGetExchangeGroupID(ccboExchange.EditValue.ToString());
           
            FlyouT.SettingType objst;
            objst = new FlyouT.SettingType();

            objst.paraFlag = 1;

            objst.paraCondition = "1";
            // paraDate carries the exchange group id as text, and lcTag carries the financial date
            // in dd-MMM-yyyy form, e.g. 15-Jun-2024.
            objst.paraDate = Convert.ToString(exchangegrpid);
            objst.paraSettType = ccboSegmentSelect.EditValue.ToString();
           

            objst.lcTag = dtxtFinDate.DateTime.ToString("dd-MMM-yyyy");
            

            // IsChecked.Value throws InvalidOperationException when the checkbox is in the
            // indeterminate (null) state.
            if (nchkEntireExchange.IsChecked.Value == true)
            {
                objst.paraExchange = "0";
               
            }
            else
            {
                objst.paraExchange = ccboExchange.EditValue.ToString();
                
            }
            // When bAdminFund is true, paraExchange is replaced by the exchange group id,
            // overriding both checkbox outcomes above.
            if (TalteTra.ExchangeGroupHelper.bAdminFund == true)

            {
                objst.paraExchange = Convert.ToString(exchangegrpid);
                
            }
           
            // paraReports is a prefix followed by each selected item and a "/" after each one.
            // Users A and B give "SelectedUser*A/B/", and an empty list sends the bare prefix. The
            // Mapinclients option sends only its prefix, and any unmatched text falls back to
            // "All*".
            if (ccboCriteria.Text == "Selected User(s)")
            {
                objst.paraReports = "SelectedUser*";
                for (int i = 0; i < objstp2.Count; i++)
                {
                    objst.paraReports = objst.paraReports + objstp2[i] + "/";
                }
            }
            else if (ccboCriteria.Text == "Selected Branch(s)")
            {
                objst.paraReports = "Branches*";
                for (int i = 0; i < objstp3.Count; i++)
                {
                    objst.paraReports = objst.paraReports + objstp3[i] + "/";
                }
            }
            else if (ccboCriteria.Text == "Selected Mapinclients(s)")
            {
                objst.paraReports = "MapinClients*";
            }
            else if (ccboCriteria.Text == "Selected ParentGroup(s)")
            {
                objst.paraReports = "ParentGroup*";
                for (int i = 0; i < objstP4.Count; i++)
                {
                    objst.paraReports = objst.paraReports + objstP4[i] + "/";
                }
            }
            else
            {
                objst.paraReports = "All*";
            }
            
            ServiceClient objXmlService = new ServiceClient();
            objXmlService.getDebtCredtAnalysisCompleted += delegate(object sender, getDebtCredtAnalysisCompletedEventArgs e)
            {
                FlyouT objf = new FlyouT();
                // Errors and cancellation are dropped silently. On success, the only feedback is
                // the message shown when alertfromDb is 1.
                if (e.Error != null || e.Cancelled)
                    return;

                if (e.Result.success)
                {
                    if (e.Result.alertfromDb == 1)
                    {
                        MessageHelper.Show("Export Done - Once DATA DOWNLOADED IN YOUR SERVER | PLEASE VIEW AGAIN");

                    }
                    objf.paraFlag = 1;
                }
                else
                {
                    objf.paraFlag = -1;
                }
            };
            objXmlService.getDebtCredtAnalysisAsync(objst);
        }

        public void BdDownloadAnalysisInXcel()
        {
            FlyouT.SettingType objst;
            objst = new FlyouT.SettingType();
            // FullFileName joins three user-setting values after the "DebitCredit" tag with "*"
            // separators and ends with "!".
            objst.FullFileName = "DebitCredit*" + objUserSetting.lcWindowsUserName + "*" + objUserSetting.lcUserDbName + "*" + objUserSetting.lcnFinStN + "!";
            ServiceClient objXmlService = new ServiceClient();
            objXmlService.getDebtCredtAnalysisCompleted += delegate(object sender, getDebtCredtAnalysisCompletedEventArgs e)
            {
                FlyouT objf = new FlyouT();
                if (e.Result.success)
                {
                    objf.paraFlag = 1;
                }
                else
                {
                    objf.paraFlag = -1;
                }
                Action<bool> saveExportFile = delegate(bool paraFlag)
                {
                    if (paraFlag)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        // This branch takes its file name and bytes from e.ExportFile, not from
                        // e.Result.
                        objSFD.DefaultFileName = e.ExportFile.ZipName;
                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter objbwr = new BinaryWriter(objSFD.OpenFile());
                            objbwr.Write(e.ExportFile.ZipStream);
                            objbwr.Close();
                            ErrorWindow.Result objtype = MessageHelper.Show("File Downloaded Successfully", "Download Data", MsgBoxBtnType.OK);
                            if (objtype == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                };
                Action<bool> saveCsvFile = delegate(bool paraFlag)
                {
                    if (paraFlag)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        // ".xml" and ".csv" in the server file name become ".zip", e.g.
                        // "ageing.csv" becomes "ageing.zip", so the default name matches the zip
                        // filter.
                        lcFileName = e.Result.ZipName;
                        lcFileName = lcFileName.Replace(".xml", ".zip");
                        lcFileName = lcFileName.Replace(".csv", ".zip");
                        objSFD.DefaultFileName = lcFileName;
                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter objbwr = new BinaryWriter(objSFD.OpenFile());
                            objbwr.Write(e.Result.ZipStream);
                            objbwr.Close();
                            ErrorWindow.Result objtype = MessageHelper.Show("Csv file Downloaded Successfully", "Download Data", MsgBoxBtnType.OK);
                            if (objtype == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    else
                    {
                        // On failure, this branch exports the grid locally through ExportToExcel
                        // instead. The header text combines the financial year with the position
                        // date, and the "ClientName|Currbalance" columns pair with the
                        // "Cyan|Yellow" colours. A returned non-blank string is shown to the user.
                        strReoprtHeader = string.Format("Debit Credit Ageing Analysis for the Financial Year : {0} ", CurrentCompany.FinancialYear);
                        strReoprtHeader += string.Format(" Fin. Position Upto Date : {0}|", dtxtFinDate.DateTime.ToString("dd/MM/yyyy"));
                        _ExchangeDetails = "Exchange-BookType-Settlement : ";
                        lcStr = string.Empty;
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdDebtCredtAnalysis, "DebtCredtAgeing", "DebtCredtAgeing", strReoprtHeader, CurrentCompany.Telnofen, "ClientName|Currbalance", "Cyan|Yellow", AppResources.XLVersion, 0, (Control)null);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", "");
                    }
                };
                // The choice depends only on whether e.ExportFile is present. The local Excel
                // fallback exists only on the e.Result path, so a failed reply that includes
                // ExportFile does nothing.
                if (e.ExportFile != null)
                {
                    saveExportFile(e.Result.success);
                }
                else
                {
                    saveCsvFile(e.Result.success);
                }
            };
            objXmlService.getDebtCredtAnalysisAsync(objst);
        }
        #endregion

        #region Exposure Help Methods
        /// <summary>
        /// Registers the completion handler before sending, then builds the service type and the
        /// positional parameter array for the fill. The handler removes itself from the
        /// shared ServiceProxy event when its reply arrives.
        /// </summary>
        public void FillGridRecordsForDebtCreditAnalysis()
        {
            EventHandler<AppControls.SrvCommon.FillGeneralRecordsToServerCompletedEventArgs> fillCompleted = null;
            fillCompleted = delegate(object sender, AppControls.SrvCommon.FillGeneralRecordsToServerCompletedEventArgs e)
            {
                FenraTo.ServiceProxy.FillGeneralRecordsToServerCompleted -= fillCompleted;
                if (e.Cancelled == false && e.Error == null)
                {
                    if (e.Result.success == true)
                    {
                        // The reply must hold TrialBalance/Header and TrialBalance/SqrOff. If
                        // either element is absent, Element returns null and the next call throws
                        // inside the handler.
                        XElement xmlres = XElement.Parse(e.Result.XmlResultout);

                        // A reply root with no child elements leaves both grids unchanged and
                        // shows no message.
                        if (xmlres.HasElements == true)
                        {
                            List<XElement> xresult = xmlres.Element("TrialBalance").Element("Header").Elements().ToList<XElement>();
                            grdDebtCredtAnalysis.DataSource = TalteTra.Common.XmlToDataTable(xresult);
                            // Tag keeps the raw reply XML alongside the DataTable bound to the
                            // grid.
                            grdDebtCredtAnalysis.Tag = e.Result.XmlResultout;
                            // Sorting and grouping are cleared and focus is reset to Col1, row 0.
                            // The lkSettNo lookup is set back to "All" and btnUp is disabled after
                            // each successful load.
                            grvwDebtCredtAgeing.ClearSorting();
                            grvwDebtCredtAgeing.ClearGrouping();
                            grvwDebtCredtAgeing.FocusedColumn = Col1;
                            grvwDebtCredtAgeing.FocusedRowHandle = 0;
                            ntxtActiveClients.Focus();
                            PleaseWait.Close();
                            MyLookUp mLkSettNo = this.GetMyLookUp("lkSettNo");
                            mLkSettNo.SelectedString = "All";
                            btnUp.IsEnabled = false;

                            grvsqroff.ClearSorting();
                            grvsqroff.ClearGrouping();
                            grdSqrDates.DataSource = TalteTra.Common.XmlToDataTable(xmlres.Element("TrialBalance").Element("SqrOff").Elements().ToList<XElement>()); ;
                        }
                    }
                }
                // The || operators stop evaluating early, so e.Result.success is read only when
                // the call neither was cancelled nor failed. The message is the exception text if
                // one exists, otherwise a generic no-data text.
                if (e.Cancelled == true || e.Error != null || e.Result.success != true)
                {
                    PleaseWait.Close();
                    MessageHelper.Show(e.Error != null ? e.Error.Message : "No data received from server");
                }
            };
            FenraTo.ServiceProxy.FillGeneralRecordsToServerCompleted += fillCompleted;
            ServiceType objr = new ServiceType();
            // Each fnGetDate call reads dtxtFinDate again, so both dates come from the control's
            // value at this moment.
            objr.dBackDate = fnGetDate().Sdate;
            objr.dPdtDate = fnGetDate().Edate;
            objr.nComp = objUserSetting.lnCompSrNo;
            objr.lcBranch = objUserSetting.lcBranch;
            objr.lcBookType = objUserSetting.lcBookType;
            objr.lcExchg = objUserSetting.lcExchange;
            objr.lcGroup = "0";
            objr.lcPrdCat = objUserSetting.lcProduct;
            // ccboCriteria.EditValue must be non-null, or ToString throws before the request is
            // sent.
            objr.gstrWhere = ccboCriteria.EditValue.ToString();

            string phycision = AppResources.precision;
            string lcOptA = "1";
            string lcOptB = "1";
            string lcOptC = "-1";

            // The array is indexed by lcSummaryType for parames[11]. That value must parse to 0
            // through 7, e.g. "4" gives "Client"; anything else throws.
            string[] arrSummaryTypes = new string[8];
            arrSummaryTypes[0] = "Centralised";
            arrSummaryTypes[1] = "MapinClient";
            arrSummaryTypes[2] = "MapinClientGrp";
            arrSummaryTypes[3] = "ChildGroup";
            arrSummaryTypes[4] = "Client";
            arrSummaryTypes[5] = "Exchange";
            arrSummaryTypes[6] = "ExSegmentCentralised";
            arrSummaryTypes[7] = "ExSegment";

            string lcOptE = "1";
            string lcOptF = "1";
            string lcOptG = "0";
            string lcOptH = "B";
            string lcOptI = "0";
            string lcOptJ = "1";
            string lcOptK = "VSYS";
            string lcOptL = "2";
            string lcOptM = "0";

            string lcInclPrvYear = nchkInclPrvYear.IsChecked == false ? "0" : "1";
            string lcUid = objUserSetting.lcUid;
            string lcExchangeGrp = TalteTra.ExchangeGroupHelper.lcExchangeGrp == "0" ? "0" : TalteTra.ExchangeGroupHelper.lcExchangeGrp;
            string lcOptQ = "0";
            string lcPrevDate = myFlipper.AgingPrevMonths;

            string lcClrStk = nchkClrStk.IsChecked == false ? "0" : "1";
            string lcCreateDt = nchkCreateDt.IsChecked == false ? "0" : "1";

            string lcTrnDt = nchkTrnDt.IsChecked == false ? "0" : "1";
            string lcOptU = "0";

            string lcTranMode = nchkTranMode.IsChecked == false ? "0" : "1";

            string lcPOADate = dtxtPOADate.DateTime.ToString("dd-MMM-yyyy");
            string lcMarketDate = dtxtMarketDate.DateTime.ToString("dd-MMM-yyyy");
            // A blank amount is sent as "0" and blank pay-in fields as "1". With no beneficiary
            // selected, benid is "Bank*"; otherwise it is the selected value followed by "*".
            string lcAmount = ntxtAmount.Text == "" ? "0" : ntxtAmount.Text;

            string cashPayDt = ntxtCashPayinDt.Text == "" ? "1" : ntxtCashPayinDt.Text;
            string foPayDt = ntxtFoPayinDt.Text == "" ? "1" : ntxtFoPayinDt.Text;
            string benid = leBenDp.EditValue == null ? "Bank*" : leBenDp.EditValue.ToString() + "*";
            int lnFirmFlag;

            string lcFirm;

            // An index of -1 (nothing selected) is treated like index 0 and gives "All"; any other
            // index gives "Select".
            if (ccboFirm.SelectedIndex == 0 || ccboFirm.SelectedIndex == -1)
            {
                lcFirm = "All";
                lnFirmFlag = 0;
            }
            else
            {
                lcFirm = "Select";
                lnFirmFlag = 1;
            }

            lnFirmFlag = 0;
            // The server reads each value by its position. Inserting, removing or reordering a
            // slot shifts the meaning of every later slot.
            string[] parames =new  string[72];
            // Checkboxes compare against false, so a null IsChecked sends the checked value. Most
            // send "1" when checked; slot 5 sends "2".
            parames[0] = nchkTplus.IsChecked == false ? "0" : "1";
            parames[1] = ccboProdCat.EditValue == null ? "" : ccboProdCat.EditValue.ToString();
            // Formats differ by slot. Slots 2 and 3 use dd/MM/yyyy HH:mm:ss, 28 uses dd-MM-yyyy,
            // 46 and 47 use dd-MMM-yyyy, and 67 uses dd/MM/yyyy.
            parames[2] = fnGetDate().Sdate.ToString("dd/MM/yyyy HH:mm:ss");
            parames[3] = fnGetDate().Edate.ToString("dd/MM/yyyy HH:mm:ss");
            parames[4] = phycision;
            parames[5] = nchkDefaultSqOff.IsChecked == false ? "0" : "2";
            parames[6] = lcOptA;
            parames[7] = lcOptB;
            parames[8] = lcOptC;
            
            // A user role of "0" forces slot 9 to "1", whatever nchkTotal shows.
            if (objUserSetting.lcUserRole == "0")//Admin
                        {
                            parames[9] = "1"; 
                        }
                        else 
                        {
                           parames[9] = nchkTotal.IsChecked == false ? "0" : "1";// Client treaded as Branch
                        }

            parames[10] = lcInclPrvYear;
            parames[11] = arrSummaryTypes[Convert.ToInt32(objUserSetting.lcSummaryType)];
            parames[12] = lcOptL;
            parames[13] = ActiveClientSebi.ToString();
            parames[14] = lcOptE;
            parames[15] = lcOptF;
            parames[16] = lcOptG;
            parames[17] = lcOptH;
            parames[18] = lcOptI;
            parames[19] = lcOptJ;
            parames[20] = lcOptK;
            parames[21] = lcUid;
            // The branch text "(All)" is sent as "0"; otherwise the lookup's SelectedString is
            // sent.
            parames[22] = leBranch.Text.Trim() == "(All)" ? "0" : leBranch.SelectedString;
            parames[23] = nchkInternalDP.IsChecked == false ? "0" : "1";
            parames[24] = lcExchangeGrp;
            parames[25] = lcOptM;
            parames[26] = "0";
            parames[27] = lcClrStk;
            parames[28] = dtxtMarketDate.DateTime.ToString("dd-MM-yyyy");
            parames[29] = "ACTUAL";
            parames[30] = lcCreateDt;
            parames[31] = lcTrnDt;
            parames[32] = lcOptU;
            parames[33] = lcTranMode;
            parames[34] = nchkIgnoreOffsetEntries.IsChecked == false ? "0" : "1";
            parames[35] = nchkIgnoreSpanMargin.IsChecked == false ? "0" : "1";
            parames[36] = nchkMergeMarginAccount.IsChecked == false ? "0" : "1";
            parames[37] = "0";
            parames[38] = nchkRunBalMethod.IsChecked == false ? "0" : "1";
            parames[39] = nchkIgBouncedChq.IsChecked == false ? "0" : "1";
            parames[40] = nchkSebiAge.IsChecked == false ? "0" : "1";
            parames[41] = nchkExclInst.IsChecked == false ? "0" : "1";
            parames[42] = nchkRecEntr.IsChecked == false ? "0" : "";
            parames[43] = nchkIgProvider.IsChecked == false ? "0" : "1";
            parames[44] = lcOptQ;
            parames[45] = nchkSetupAcc.IsChecked == false ? "0" : "1";
            parames[46] = lcPOADate;
            parames[47] = lcMarketDate;
            parames[48] = lcAmount;
            parames[49] = cashPayDt;
            parames[50] = foPayDt;
            parames[51] = benid;
            parames[52] = ccboDataCriteria.EditValue == null ? "0" : ccboDataCriteria.EditValue.ToString();
            parames[53] = ccboSegmentSelect.EditValue == null ? "0" :ccboSegmentSelect.EditValue.ToString();
            parames[54] = lcFirm;
            parames[55] = lnFirmFlag.ToString();
            parames[56] = Convert.ToString(nchkAllBuket.IsChecked == false ? "0" : "1");
            parames[57] = Convert.ToString(nchkDnotals.IsChecked == false ? "0" : "1");
            parames[58] = Convert.ToString(nchkWithotCase.IsChecked == false ? "0" : "1");
            parames[59] = Convert.ToString(nchkTotClients.IsChecked == false ? "0" : "1");
            parames[60] = Convert.ToString(nchkMarginCashWise.IsChecked == false ? "0" : "1");
            // Slots 61 to 65 send each bucket column's Header as a string, or "0" when the header
            // is null.
            parames[61] = Convert.ToString(Col20.Header == null ? "0" : Col20.Header.ToString());
            parames[62] = Convert.ToString(Col20_new.Header == null ? "0" : Col20_new.Header.ToString());
            parames[63] = Convert.ToString(Col20_new1.Header == null ? "0" : Col20_new1.Header.ToString());
            parames[64] = Convert.ToString(Col21.Header == null ? "0" : Col21.Header.ToString());
            parames[65] = Convert.ToString(Col22.Header == null ? "0" : Col22.Header.ToString());
            parames[66] = Convert.ToString(nchkEOD.IsChecked == false ? "0" : "1");
            parames[67] = Convert.ToString(dtxtForceExportDate.DateTime.ToString("dd/MM/yyyy"));
            parames[68] = Convert.ToString(Convert.ToDouble(nchkIgnoreFundConsolid.IsChecked == false ? "0" : "1"));
            parames[69] = TalteTra.ExchangeGroupHelper.lcExchangeGrp == "0" ? "0" : TalteTra.ExchangeGroupHelper.lcExchangeGrp;
            parames[70] = lcPrevDate;
            parames[71] = nchkAgingoverdueFund.IsChecked == false ? "0" : "1";

            // The procedure name selects the server routine. The reply reaches the fillCompleted
            // handler registered above on the shared ServiceProxy event.
            FenraTo.ServiceProxy.FillGeneralRecordsToServerAsync("TrialBalance_ALLSettlement_FillData", objr, parames);
        }
        #endregion
    }
}
