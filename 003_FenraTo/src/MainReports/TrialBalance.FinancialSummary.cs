/*
 * Handles the completion of the asynchronous financial summary request for the trial balance
 * screen. It first logs the end time and restores the busy indicator, timer and input controls. On
 * success it turns the comma-separated zone, region, branch and product selections into short
 * heading text. It then unpacks the returned archive, picks a report class by OptionType, fills
 * that report's parameters and hands it to a ReportModel. A service error is shown as a message,
 * and any exception is written to the error log.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using System.Reflection;

using AppControls;
using FenraTo.ReportDataProxy;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Editors;
using System.Diagnostics;

using FenraTo.LDErrorWriter;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        //event handler to get report summary data
        private void loRptSrv_getFinancialsummaryCompleted(object sender, FenraTo.ReportDataProxy.getFinancialsummaryCompletedEventArgs e)
        {
            try
            {
                // Pairs with an earlier start entry in the same log, so the time the service call
                // took can be read from the file.
                bllBase.FileWrite("Trialballog", "End : " + DateTime.Now.ToLongTimeString() + Environment.NewLine);

                // The UI is restored before e.Error is checked, so the screen is usable again
                // whether the call succeeded or failed.
                bsyIndctrs.IsBusy = false;
                IsLoading = false;
                myFlipper.StopTimer();

                DosOptionEnable(true);
                TextEnable();
                CheckEditClick();


                TrialBalancePrintFile.Hide();
                string file = string.Empty;
                // Everything up to the ReportModel construction runs only when the service
                // returned without error; otherwise the error text is shown through MessageHelper.
                if (e.Error == null)
                {
                    char[] delimiter = new char[] { ',' };

                    file = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                    string Exchange = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;

                    string lcZoneString = lcZoneFilter;
                    string[] lcZoneStr = lcZoneString.Split(delimiter);
                    lcZone = new List<string>(lcZoneStr);
                    string lcZoneActual = String.Empty;
                    // With three or more selections only the first three are shown, followed by
                    // "...". For example, "N,S,E,W" becomes "N,S,E...", while "N,S" stays as it
                    // is.
                    if (lcZone.Count > 2)
                    {
                        lcZoneActual = lcZoneStr[0] + "," + lcZoneStr[1] + "," + lcZoneStr[2] + "...";
                    }
                    else { lcZoneActual = lcZoneFilter; }

                    string lcRegionString = lcRegionFilter;
                    string[] lcRegionStr = lcRegionString.Split(delimiter);
                    lcRegion = new List<string>(lcRegionStr);
                    string lcRegionActual = string.Empty;
                    if (lcRegion.Count > 2)
                    {
                        lcRegionActual = lcRegionStr[0] + "," + lcRegionStr[1] + "," + lcRegionStr[2] + "...";
                    }
                    else { lcRegionActual = lcRegionFilter; }


                    string lcBranchString = lcBranchFilter;
                    string[] lcBranchStr = lcBranchString.Split(delimiter);
                    lcBranch = new List<string>(lcBranchStr);
                    string lcBranchActual = string.Empty;
                    if (lcBranch.Count > 2)
                    {
                        lcBranchActual = lcBranchStr[0] + "," + lcBranchStr[1] + "," + lcBranchStr[2] + "...";
                    }
                    else lcBranchActual = lcBranchFilter;


                    string lcProductString = _loProductName;
                    string[] lcProductStr = lcProductString.Split(delimiter);
                    lcProduct = new List<string>(lcProductStr);
                    string lcProductActual = string.Empty;
                    if (lcProduct.Count > 2)
                    {
                        lcProductActual = lcProductStr[0] + "," + lcProductStr[1] + "," + lcProductStr[2] + "...";
                    }
                    else lcProductActual = _loProductName;

                    #region varible intialize

                    // An empty filter means no restriction, so each heading falls back to an "All
                    // ..." label.
                    string Zone = lcZoneFilter == string.Empty ? "All Zone" : lcZoneActual;
                    string Region = lcRegionFilter == string.Empty ? "All Region" : lcRegionActual;
                    string branch = lcBranchFilter == string.Empty ? "All Branch" : lcBranchActual;
                    string pc = lcProductFilter == string.Empty ? "All Product" : lcProductActual;
                    string firm = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;

                    #endregion


                    // The archive in e.Result is unpacked before the report is given the .xml file
                    // name derived on the next line.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    file = e.Result.ZipName.Replace(".zip", ".xml");

                    // Declared dynamic so that either report class can be assigned and its
                    // Parameters collection indexed by name.
                    dynamic cls = null;

                    // Both branch-wise options use TrialBalance with branch column headings. Other
                    // options use TrialBalance2 only for report "355" when tnAngleselection is 2.
                    if (OptionType == "BranchWise391" || OptionType == "BranchWise395")
                    {
                        cls = new FenraTo.Web.TrialBalance();
                        cls.Parameters["hdCode"].Value = "Branch Code";
                        cls.Parameters["hdName"].Value = "Branch Name";
                    }
                    else
                    {
                        if (this.tnAngleselection == 2 && this.lcReportNo == "355")
                            cls = new FenraTo.Web.TrialBalance2();
                        else
                            cls = new FenraTo.Web.TrialBalance();
                        cls.Parameters["hdCode"].Value = "Code";
                        cls.Parameters["hdName"].Value = "Account Name";
                    }


                    cls.Parameters["hdMainHeading"].Value = lcMainHeading;
                    cls.Parameters["hdReportNo"].Value = lcReportNo;
                    cls.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;

                    // These option types report against PreFinancialYear; every other option uses
                    // the company's current financial year.
                    if (OptionType == "MainReport538" ||
                        OptionType == "FinancialS200" ||
                        OptionType == "TrialBalan1914" ||
                        OptionType == "FamilyWise374" ||
                        OptionType == "SubBrokerW438" ||
                        OptionType == "PeriodicBlZoom" ||
                        OptionType == "BranchWise391" ||
                        OptionType == "BranchWise395" ||
                        OptionType == "StockExcha169")
                        cls.Parameters["lcFinancialYear"].Value = PreFinancialYear;
                    else
                        cls.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;

                    cls.Parameters["hdExchange"].Value = Exchange;
                    cls.Parameters["hdZone"].Value = Zone;
                    cls.Parameters["hdRegion"].Value = Region;
                    cls.Parameters["hdBranch"].Value = branch;
                    cls.Parameters["hdProduct"].Value = pc;
                    cls.Parameters["hdFirmCode"].Value = firm;
                    // The dates are taken as the pickers' display text, so the headings show them
                    // exactly as the user sees them.
                    cls.Parameters["hdStartDate"].Value = this.ddpdtStart.DisplayText;
                    cls.Parameters["hdEndDate"].Value = this.ddpdtEndTo.DisplayText;
                    cls.Parameters["lcFileName"].Value = string.Format("{0}", file);
                    cls.Parameters["CompanyAdd1"].Value = CurrentCompany.address1;
                    cls.Parameters["CompanyAdd2"].Value = CurrentCompany.address2;

                    // Only these two options set a custom tab header, and only they pass it to the
                    // three-argument ReportModel constructor. Every other option uses the
                    // two-argument form.
                    if (OptionType == "FamilyWise374")
                    {
                        base.TabHeader = "Family Wise Financial Summary for the F.Y. " + CurrentCompany.FinancialYear;
                        ReportModel model = new ReportModel(cls, this, base.TabHeader);
                    }
                    else
                        if (OptionType == "PeriodicBlZoom")
                    {
                        base.TabHeader = "Trial Balance for the F.Y. " + PreFinancialYear;
                        ReportModel model = new ReportModel(cls, this, base.TabHeader);
                    }
                    else
                    {
                        ReportModel model = new ReportModel(cls, this);
                    }
                }
                else AppControls.MessageHelper.Show(e.Error.Message.ToString(), "Message", cboOutPut);

            }
            catch (Exception ex)
            {
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message
                        , ex.StackTrace
                        , MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
