/*
 * Sets up the trial balance screen's option panel for the report picked by OptionType. FillDetails
 * is the entry point: it sets control visibility and default dates, calls ChangeOption to choose
 * the report code, then asks the main reports service for lookup lists and fills the exchange,
 * branch, product, region, zone, firm and financial year editors when the reply arrives.
 * GridZoomColumnGenerator works out weekday dates after the end date and builds grid columns from
 * pipe-separated definitions. GetChildren walks the visual tree so that TextDisable and TextEnable
 * can switch editors by name prefix, and DosOptionEnable toggles the output controls as one group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using FenraTo.MainReportProxy;
using Model;
using DevExpress.Xpf.Editors;
using System.Reflection;
using System.Windows.Media;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Data;
using System.Globalization;

namespace FenraTo.MainReports
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class TrialBalance : BaseControl, IBaseControl
    {

        /// <summary>
        /// Works out the weekdays that follow the chosen end date and stores them in Day2DrCr,
        /// Day3DrCr and Day1DrCr, then builds the grid columns. Example: if the end date is a
        /// Friday, the next day is Saturday, which rolls on to Monday; Day2DrCr is then Monday,
        /// Day3DrCr is Tuesday and Day1DrCr ends on Wednesday.
        /// </summary>
        void GridZoomColumnGenerator()
        {
            try
            {

                // Writing the date out as dd/MM/yyyy and parsing it back with a fixed en-GB
                // culture drops the time part, so only the calendar day is carried forward.
                DateTime dtpStart = DateTime.ParseExact(ddpdtEndTo.DateTime.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                dtpStart = dtpStart.AddDays(1);
                // ldEndDate is a shared field, and each call to this method moves it on by one
                // more day.
                ldEndDate = ldEndDate.AddDays(1);

                // DayOfWeek.ToString() returns the enum name, not a localised day name, so this
                // comparison does not depend on the user's culture.
                while (dtpStart.DayOfWeek.ToString().ToUpper() == "SATURDAY" || dtpStart.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    dtpStart = dtpStart.AddDays(1);
                }

                // dtpStart is already a weekday at this point, so this loop does not run and
                // Day2DrCr becomes the first weekday after the end date.
                Day1DrCr = dtpStart;
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }
                Day2DrCr = Day1DrCr;

                // Each step adds one day and then skips weekends, so the three dates are
                // consecutive working days with no holiday handling.
                Day1DrCr = Day1DrCr.AddDays(1);
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }
                Day3DrCr = Day1DrCr;

                Day1DrCr = Day1DrCr.AddDays(1);
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }
                // These six strings are parallel lists split on '|', and each one holds eight
                // entries, one per column, in the same order. For any other OptionType the fields
                // keep whatever values they already held when Generate runs.
                if (OptionType == "PeriodicBlZoom" || OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                {
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit";
                    lnColumnWidth = "100|200|120|120|120|120|120|120";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y";
                }
                // Builds the columns of grConTrialBalance from the definitions above. A column is
                // summed only where lcColumnSummary holds Y, which covers the six amount columns.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConTrialBalance, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The OptionType parameter hides the member of the same name, so the switch works on the
        /// value that is passed in. Each case sets the report code on a grid view and, in most
        /// cases, lcReportNo. An unknown value leaves both unchanged.
        /// </summary>
        public void ChangeOption(string OptionType)
        {
            #region REport
            try
            {
                switch (OptionType)
                {
                    // Besides the report code, this case shows the club and DP balance labels. The
                    // DP balance check box starts disabled, and FillDetails may enable it once the
                    // service reply arrives.
                    case "MainReport538":
                        grVwTrialBalanceView.ReportCode = "272";
                        lcReportNo = "272";
                        lblClubMarg.Visibility = Visibility.Visible;
                        lblClubMarg.Label = "  Oracle E-Financial Code";
                        lblIncldeDPBalance.Label = "  Include DP Balances";
                        lblIncldeDPBalance.Visibility = Visibility.Visible;
                        chkIncldeDPBalance.IsEnabled = false;
                        break;
                    case "PersonalAd2670":
                        grVwTrialBalanceView.ReportCode = "400";
                        lcReportNo = "400";
                        break;
                    case "FinancialS200":
                    case "FinancialS200Zoom":
                    case "FinancialS200SumZoom":
                        grVwTrialBalanceView.ReportCode = "266";
                        lcReportNo = "266";
                        break;
                    // Only the grid view's report code is set here, so lcReportNo keeps its
                    // earlier value.
                    case "SubBrokerW438":
                        grVwTrialBalanceView.ReportCode = "884";
                        break;
                    // This label has no body, so it shares the segment set-up below with
                    // CashBankDe946, and the if inside picks the report code and heading.
                    case "FinancialS202":

                    case "CashBankDe946":
                        segselection.Visibility = Visibility.Visible;
                        // Ecode2 receives three entries on each pass through this case, which fill
                        // the segment combo box.
                        Ecode2.Add(new tblld { Str2 = "Cash Segment" });
                        Ecode2.Add(new tblld { Str2 = "Derivatives Segment" });
                        Ecode2.Add(new tblld { Str2 = "Both Segment" });

                        cbcSegement.ValueMember = "Str2";
                        cbcSegement.DisplayMember = "Str2";
                        // Index 2 is the third entry added above, so the combo box is meant to
                        // start on both segments.
                        cbcSegement.SelectedIndex = 2;
                        cbcSegement.ItemsSource = Ecode2;

                        if (OptionType == "FinancialS202")
                        {
                            grVwTrialBalanceView.ReportCode = "267";
                            lcMainHeading = "CLIENT'S";
                            lcReportNo = "267";
                        }
                        else
                        {
                            grVwTrialBalanceView.ReportCode = "270";
                            lcMainHeading = "BANK ACCOUNT'S";
                            lcReportNo = "270";
                        }
                        break;
                    case "AccountGro441":
                        grVwTrialBalanceView.ReportCode = "269";
                        lcReportNo = "269";
                        break;
                    case "StockExcha169":
                        grVwTrialBalanceView.ReportCode = "757";
                        lcReportNo = "757";
                        break;
                    case "FinancialS1203":
                        grVwTrialBalanceView.ReportCode = "268";
                        lcReportNo = "268";
                        break;
                    case "MultiFirmC1136":
                        grVwTrialBalanceView.ReportCode = "271";
                        lcReportNo = "271";
                        break;
                    case "MainReport1787":
                        grVwTrialBalanceView.ReportCode = "315";
                        lcReportNo = "315";
                        break;
                    case "TrialBalan1914":
                        // This case works on the grouped grid, not the plain one, and attaches the
                        // shared custom summary handler to it.
                        grConGrpTrialBalance.CustomSummary += new CustomSummaryEventHandler(grConTrialBalance_CustomSummary);
                        grVwGrpTrialBalanceView.ReportCode = "355";
                        lcReportNo = "355";
                        break;
                    // This case uses the same report code as TrialBalan1914 but on the plain grid.
                    case "PeriodicBlZoom":
                        grVwTrialBalanceView.ReportCode = "355";
                        lcReportNo = "355";
                        break;
                    case "TrialBalan1916":
                        grVwTrialBalanceView.ReportCode = "356";
                        lcReportNo = "356";
                        break;
                    case "BranchWise391":
                        grVwTrialBalanceView.ReportCode = "447";
                        lcReportNo = "447";
                        break;
                    case "BranchWise395":
                        grVwTrialBalanceView.ReportCode = "448";
                        lcReportNo = "448";
                        break;

                    case "FamilyWise374":
                        grVwTrialBalanceView.ReportCode = "467";
                        lcMainHeading = "FAMILY WISE FINANCIAL SUMMARY REPORT ";
                        lcReportNo = "467";
                        break;

                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


            #endregion
        }

        /// <summary>
        /// Prepares the options panel in two phases. The first phase runs at once and sets
        /// visibility, enablement and default dates. The second runs in the service completion
        /// handler and fills the lookup editors. ChangeOption is called between the two, so the
        /// report code is set before the request goes out.
        /// </summary>
        protected void FillDetails()
        {
            #region FillDetails

            try
            {
                // Default comboboox values.
                cbcExchange.IsEnabled = false;
                cbcProduct.IsEnabled = false;
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                leRegion.IsEnabled = false;
                // This line is overwritten straight away. Whether the firm list is enabled depends
                // only on AppResources.LDDalvezo, here and again after the service call starts.
                cbcFirm.IsEnabled = true;
                // AppResources.LDDalvezo being true keeps the firm list disabled.
                cbcFirm.IsEnabled = !AppResources.LDDalvezo;

                if (OptionType == "FinancialS1203")
                {
                    BtnBasic.ShowSMS = true;
                    lblIgnore.Visibility = Visibility.Visible;
                    chkIgnore.Visibility = Visibility.Visible;
                    lblInclude.Visibility = Visibility.Visible;
                    chkInclude.Visibility = Visibility.Visible;
                    lytExchangeRef.Visibility = Visibility.Visible;
                    lytExchange.Visibility = Visibility.Collapsed;
                    lytBal.Visibility = Visibility.Collapsed;

                }
                else
                { BtnBasic.ShowSMS = false; }

                if (OptionType == "BranchWise391" || OptionType == "BranchWise395")
                {
                    if (OptionType == "BranchWise391")
                    {
                        lblIgnore.Visibility = Visibility.Visible;
                        lytIgBrk.Padding = new Thickness(0, 0, 0, 0);
                        chkIgnore.Visibility = Visibility.Visible;
                    }
                    lblIncludBank.Visibility = Visibility.Visible;
                    chkIncBank.Visibility = Visibility.Visible;
                }

                if (OptionType == "MainReport1787")
                {
                    lytCash.Visibility = Visibility.Visible;
                    // Company dates arrive as dd/MM/yyyy strings. ParseExact throws on any other
                    // format, and the catch below then logs the error and skips the rest,
                    // including the service call.
                    ddpdtCashBill.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ddpdtFoBill.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                
                ddpdtStart.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // CashBankDe946 starts with the system date as its end date, while other options
                // use the financial year end. For the options listed further down, both dates are
                // replaced again from the financial year data when the reply arrives.
                if (OptionType == "CashBankDe946") ddpdtEndTo.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                else ddpdtEndTo.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

               
                
                // The group breakup check box is shared. For AccountGro441 and CashBankDe946 only
                // its label text changes.
                if (OptionType == "TrialBalan1914" || OptionType == "TrialBalan1916" || OptionType == "AccountGro441" || OptionType == "CashBankDe946")
                {
                    lblGrpBreakup.Visibility = Visibility.Visible;
                    chkGrpBreakup.Visibility = Visibility.Visible;

                    if (OptionType == "AccountGro441")
                    {
                        lblGrpBreakup.Label = "Club Other Accounts";
                        lytCash.Padding = new Thickness(0, 0, 0, 0);
                        lytCash.Height = 30;
                        lblClubMarg.Visibility = Visibility.Visible;
                    }
                    if (OptionType == "CashBankDe946")
                    {
                        lblGrpBreakup.Label = "Include Holiday";
                    }

                }
                else
                {
                    lblGrpBreakup.Visibility = Visibility.Collapsed;
                    chkGrpBreakup.Visibility = Visibility.Collapsed;
                }
                ChangeOption(OptionType);

                // IsLoading stays true from here until the completion handler runs, whether or not
                // that reply succeeds.
                IsLoading = true;
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                grVwTrialBalanceView.getDefaultStream();
                // This handler runs after FillDetails has returned, so the surrounding try/catch
                // does not cover exceptions raised inside it.
                loWebSrv.getTrialBalanceDetailsCompleted += (src, e) =>
                {
                    IsLoading = false;
                    // If loWebSrv has been cleared by the time the reply arrives, the reply is
                    // ignored and no controls are filled.
                    if (loWebSrv == null) { return; }
                    // mList is read by fixed position: 0 exchanges, 1 branches, 2 products, 3
                    // regions, 4 zones, 5 firms, 7 financial years and 8 the flags checked here.
                    // Index 6 is not read in this method.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
                    {
                        loSoftwareTyp = new List<tblld>();
                        loSoftwareTyp = DeCompressor.Execute<List<tblld>>(mList[8].ListItem);
                        if (OptionType == "MainReport538")
                        {
                            this.chkIncldeDPBalance.Checked += new RoutedEventHandler(chkIncldeDPBalance_Checked);
                            this.chkIncldeDPBalance.Unchecked += new RoutedEventHandler(chkIncldeDPBalance_Unchecked);
                            // The DP balance check box is enabled when either flag in the first
                            // row is Y. The handlers attached above then lock or unlock the zone,
                            // region and branch filters.
                            if(loSoftwareTyp[0].Str1 == "Y" || loSoftwareTyp[0].Str2 == "Y")
                                this.chkIncldeDPBalance.IsEnabled = true;
                            else
                                 this.chkIncldeDPBalance.IsEnabled = false;
                        }
                        _ExchCode = new List<getExchangemaster>();
                        // FinancialS1203 shows exchanges in the lookup editor leExchRef and starts
                        // on the first code. Every other option fills cbcExchange and selects all
                        // entries.
                        if (OptionType == "FinancialS1203")
                        {
                            leExchRef.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                            _ExchCode = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                            leExchRef.Text = _ExchCode.FirstOrDefault().CODE;
                        }
                        else
                        {
                            _ExchCode = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                            cbcExchange.ItemsSource = _ExchCode;
                            cbcExchange.DisplayMember = "CODE";
                            cbcExchange.ValueMember = "CODE";
                            cbcExchange.SelectedIndex = 0;
                            cbcExchange.SelectAllItems();
                        }
                        _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mList[1].ListItem);
                        leBranch.ItemsSource = _Branchcode;
                        cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                        cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        cbcProduct.ValueMember = "NPRODUCTCODE";
                        cbcProduct.SelectedIndex = 0;
                        cbcProduct.SelectAllItems();
                        _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(mList[3].ListItem);
                        leRegion.ItemsSource = _Regioncode;
                        cbcZone.ItemsSource = DeCompressor.Execute<List<GetZonalMaster>>(mList[4].ListItem);
                        _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(mList[4].ListItem);

                        cbcZone.DisplayMember = "CZOCODE";
                        cbcZone.ValueMember = "CZOCODE";
                        cbcZone.SelectedIndex = 0;
                        cbcZone.SelectAllItems();

                        cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[5].ListItem);
                        cbcFirm.DisplayMember = "CUSERFIRMCODE";
                        cbcFirm.ValueMember = "CFIRMNAME"; ;
                        lstcboFirmSelection = (List<GetFirmMaster>)cbcFirm.ItemsSource;
                        // The loop has no break, so if more than one firm code matches the
                        // company's firm number, the last match stays selected. If none matches,
                        // the selection is left unchanged.
                        int j = cbcFirm.Items.Count;
                        for (int i = 0; i <= (lstcboFirmSelection.Count - 1); i++)
                         {
                             if (lstcboFirmSelection[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                             {
                                 cbcFirm.SelectedIndex = i;
                             }
                         }

                        //Multifirm has multi selection by default.
                        if (OptionType == "MultiFirmC1136") { chkFirm.IsChecked = true; cbcFirm.IsEnabled = false; cbcFirm.SelectAllItems(); }

                        //Financial Year Details  
                        if (OptionType == "MainReport538" || OptionType == "AccountGro441" || OptionType == "TrialBalan1914" || OptionType == "TrialBalan1916" || OptionType == "MultiFirmC1136" || OptionType == "FinancialS200" || OptionType == "FinancialS202" || OptionType == "FinancialS1203" || OptionType == "CashBankDe946" || OptionType == "FamilyWise374" || OptionType == "SubBrokerW438" || OptionType == "PeriodicBlZoom" || OptionType == "BranchWise391" || OptionType == "BranchWise395" || OptionType == "FinancialS200Zoom" || OptionType == "PersonalAd2670" || OptionType == "StockExcha169")
                        {
                            if (OptionType == "FinancialS202")
                            {
                                segselection.Margin = new Thickness(35, 0, 0, 0);
                            }
                            // Index 7 holds the financial year rows. detailsyear[0] below assumes
                            // that the filtered list holds a row for the chosen year.
                            listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(mList[7].ListItem);

                            List<GetSetupParameters> detailsyear = null;

                            // The two zoom options restrict the year list to the previous
                            // financial year only. All other listed options offer every year and
                            // start on the company's current year.
                            if (OptionType == "PeriodicBlZoom" || OptionType == "FinancialS200Zoom")
                            {
                                detailsyear = listFinyear.Where(p => p.CFaYear == PreFinancialYear).ToList();



                                cboFinyear.ItemsSource = detailsyear;
                                cboFinyear.EditValue = detailsyear[0].CFaYear;
                            }
                            else
                            {
                                detailsyear = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();



                                cboFinyear.ItemsSource = listFinyear;
                                cboFinyear.SelectedItem = detailsyear[0].CFaYear;
                                cboFinyear.EditValue = CurrentCompany.FinancialYear;
                            }
                            // PeriodicBlZoom keeps the dates set earlier from the company's
                            // financial start and end. All other listed options take their dates
                            // from the chosen year row.
                            if (OptionType != "PeriodicBlZoom")
                            {
                                ddpdtStart.EditValue = detailsyear[0].DFinancialStartDate;
                                ddpdtEndTo.EditValue = detailsyear[0].DFinancialEndDate;
                            }

                        }
                    }

                    // These two steps sit outside the success branch, so they run for every reply
                    // that reaches this point. BeginInvoke queues the focus change so that it runs
                    // after the current work on the UI thread.
                    this.cbcZone.PopupClosed += cbcZone_PopupClosed;
                    Dispatcher.BeginInvoke(() => chkZone.Focus());

                };
                // The request runs asynchronously, so the lines below run before the lookup
                // editors are filled.
                loWebSrv.getTrialBalanceDetailsAsync(OptionType, null);
                chkZone.BorderBrush = new SolidColorBrush(Colors.Orange);

                chkFirm.IsEnabled = !AppResources.LDDalvezo;
                cbcFirm.IsEnabled = !AppResources.LDDalvezo;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            #endregion
        }

        /// <summary>
        /// Undoes chkIncldeDPBalance_Checked by re-enabling the zone, region and branch check boxes
        /// and their paired cd controls. These handlers are attached only for MainReport538.
        /// </summary>
        void chkIncldeDPBalance_Unchecked(object sender, RoutedEventArgs e)
        {
            chkZone.IsEnabled = true;
            cdZone.IsEnabled = true;
            chkRegion.IsEnabled = true;
            cdRegion.IsEnabled = true;
            chkBranch.IsEnabled = true;
            cdBranch.IsEnabled = true;
        }

        /// <summary>
        /// While DP balances are included, the zone, region and branch filters cannot be changed.
        /// </summary>
        void chkIncldeDPBalance_Checked(object sender, RoutedEventArgs e)
        {
              chkZone.IsEnabled = false;
            cdZone.IsEnabled = false;
            chkRegion.IsEnabled = false;
            cdRegion.IsEnabled = false;
            chkBranch.IsEnabled = false;
            cdBranch.IsEnabled = false;
        }

        /// <summary>
        /// Yields, in depth-first order, each descendant of d in the visual tree that is of type T,
        /// and yields nothing when d is null. The search is lazy, so the tree is read only while
        /// the caller enumerates.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            if (d != null)
            {
                int num = VisualTreeHelper.GetChildrenCount(d);
                for (int i = 0; i < num; i++)
                {
                    DependencyObject child = VisualTreeHelper.GetChild(d, i);
                    System.Windows.Markup.IQueryAmbient ambient = child as System.Windows.Markup.IQueryAmbient;
                    // A child that reports the OwningGrid ambient property is skipped together
                    // with its whole subtree, so editors inside grids are never returned.
                    if (ambient == null || !ambient.IsAmbientPropertyAvailable("OwningGrid"))
                    {
                        if (child is T)
                        {
                            yield return child as T;
                        }
                        foreach (T local in this.GetChildren<T>(child))
                        {
                            yield return local;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Disables check boxes, lookup editors, combo boxes and date editors under lyoutCtrl_SCR
        /// whose names start with chk, le, cbc or ddp. Controls with other names are left as they
        /// are.
        /// </summary>
        public void TextDisable()
        {
           try
           {
           foreach (CheckEdit child in GetChildren<CheckEdit>(lyoutCtrl_SCR))
           {
               if (string.IsNullOrWhiteSpace(child.Name)) { return; }
               if (child.Name.Substring(0, 3) == "chk")
               {
                   child.IsEnabled = false;
               }

           }
           foreach (LookUpEdit child in GetChildren<LookUpEdit>(lyoutCtrl_SCR))
           {
               if (string.IsNullOrWhiteSpace(child.Name)) { return; }
               if (child.Name.Substring(0, 2) == "le")
               {
                   child.IsEnabled = false;
               }

           }
           foreach (ComboBoxEdit child in (GetChildren<ComboBoxEdit>(lyoutCtrl_SCR)))
           {
               if (string.IsNullOrWhiteSpace(child.Name)) { return; }
               if (child.Name.Substring(0, 3) == "cbc")
               {
                   child.IsEnabled = false;
               }

           }

           foreach (DateEdit child in (GetChildren<DateEdit>(lyoutCtrl_SCR)))
           {
               if (string.IsNullOrWhiteSpace(child.Name)) { return; }
               if (child.Name.Substring(0, 3) == "ddp")
               {
                   child.IsEnabled = false;
               }

           }
           }
           catch (Exception ex)
           {
               LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
           }
        }

        /// <summary>
        /// Re-enables only the chk check boxes and le lookup editors, plus cbcSegement. Other combo
        /// boxes and the date editors disabled by TextDisable stay disabled.
        /// </summary>
        public void TextEnable()
        {
            try
            {
            foreach (CheckEdit child in GetChildren<CheckEdit>(lyoutCtrl_SCR))
            {
                if (string.IsNullOrWhiteSpace(child.Name)) { return; }
                if (child.Name.Substring(0, 3) == "chk")
                {
                    child.IsEnabled = true;
                }

            }
            foreach (LookUpEdit child in GetChildren<LookUpEdit>(lyoutCtrl_SCR))
            {
                if (string.IsNullOrWhiteSpace(child.Name)) { return; }
                if (child.Name.Substring(0, 2) == "le")
                {
                    child.IsEnabled = true;
                }

            }
            cbcSegement.IsEnabled = true;
             }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches the output type, file name, copies, segment, status, report and breakup
        /// controls on or off together, according to flag.
        /// </summary>
        public void DosOptionEnable(bool flag)
        {

            cboOutPut.IsEnabled = flag;
            ctxtFilename.IsEnabled = flag;
            spnCopies.IsEnabled = flag;
            cbcSegement.IsEnabled = flag;
            cbcStatus.IsEnabled = flag;
            cbcReport.IsEnabled = flag;
            chkBreakup.IsEnabled = flag;
        }
    }
}
