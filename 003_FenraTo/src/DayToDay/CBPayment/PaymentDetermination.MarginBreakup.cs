/*
 * Handles a double-click on the margin risk grid by checking the screen's dates and percentages,
 * turning the chosen selection-criteria options into numeric flags, and asking the service
 * asynchronously for a margin funding breakup of the focused client. When the reply arrives, the
 * completion handler checks its status codes, builds a new MarZoom view and fills each of its
 * grids by passing the same zipped result to one parsing method per table. It then reads several
 * numeric fields after those calls and combines them into a net financial figure. NetStockPositive
 * and NetStockNegative each unzip the result, load it as XML and split the tblNetstock rows
 * between two grids. The request and the reply share class fields such as the client code, the
 * service client and the firm strings, and the completion handler is attached just before the call
 * and detached when the reply arrives.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Data;
using System.Reflection;
using System.Collections;
using System.IO;
using System.Data.SqlClient;
using System.IO.Compression;
using System.Runtime.Serialization.Json;


using FenraTo.ServiceReference1;
using AppControls;
using Model;
using System.Linq;
using System.Xml.Linq;

using TalteTra;
using System.Globalization;


namespace FenraTo.DayToDay.CBPayment
{    
    public partial class PaymentDetermination : BaseControl
    {



        /// <summary>
        /// Validates the inputs for the focused client and starts the breakup request. Each check
        /// that fails shows a message and returns before any service call is made. The result comes
        /// back later in loSvc1_LD_MarginFundingBreakupCompleted, not from this method.
        /// </summary>
        void grvwMarRiskMonitor_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
               

                // These are class fields shared with the completion handler, so they are cleared
                // before each request.
                lcExchangecode = string.Empty;
                lcFirmcode = string.Empty;

                int lnFilterFlag;
                short tnLoginFilter;
                int tnEntitlementFilter;
                int tnIncVal;
                int tnForClearFscBal;
                int tnOssalesper;

                DateTime ldTrandt;
                DateTime ldPayindt;
                DateTime ldFopayindt;
                double lnHaircutper;

                int tnIncFutPrem;
                int tnMarginModuleApplic;

                int tnProductGroup;

                // Any exception in here, such as a date that does not parse or a cell value that
                // is null, lands in the catch below, which turns off the loading state and
                // re-enables the controls.
                try
                {
                    tnLoginFilter = 0;
                    // The date text is first passed through Helper.year4Dig and then parsed
                    // strictly as dd/MM/yyyy with en-GB rules, so text in any other layout throws
                    // FormatException.
                    ldTrandt = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                   
                    ldPayindt = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ldFopayindt = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // Nothing happens when no client code is found in the focused row of
                    // grdMarginFund. The code, name and branch read below come from that same row
                    // and are kept in fields for the completion handler.
                    if (grdMarginFund.GetCellValue(grdMarginFund.View.FocusedRowHandle, grdMarginFund.Columns["CCLIENTCODE"]) != null)
                    {
                        tcClientcode = grdMarginFund.GetCellValue(grdMarginFund.View.FocusedRowHandle, grdMarginFund.Columns["CCLIENTCODE"]).ToString();
                        tcClientname = grdMarginFund.GetCellValue(grdMarginFund.View.FocusedRowHandle, grdMarginFund.Columns["CCLIENTNAME"]).ToString();
                        tcBranchcode = grdMarginFund.GetCellValue(grdMarginFund.View.FocusedRowHandle, grdMarginFund.Columns["CBRANCHCODE"]).ToString();

                        // The checks count whole calendar days between the dates. The cash pay-in
                        // date must be strictly after the trade date.
                        if ((ldPayindt - ldTrandt).Days <= 0)
                        {
                            MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date");
                            return;
                        }
                        // Together with the check above, this requires a gap of at least two days.
                        // For example, a trade on 10/03 with pay-in on 11/03 gives 1 day and is
                        // rejected, while a pay-in on 12/03 gives 2 days and passes.
                        if ((ldPayindt - ldTrandt).Days <= 1)
                        {
                            MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                            return;
                        }
                        // The F&O pay-in date must also be strictly after the trade date, though a
                        // gap of one day is enough here.
                        if ((ldFopayindt - ldTrandt).Days <= 0)
                        {
                            MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date");
                            return;
                        }
                     
                        // A negative difference means the F&O pay-in falls after the cash pay-in,
                        // which is rejected. Equal dates give 0 and pass.
                        if ((ldPayindt - ldFopayindt).Days < 0)
                        {
                            MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date");
                            return;
                        }

                        tcDatacriteria = string.Empty;
                        tcDbfalias = string.Empty;
                        lnFilterFlag = 0;
                        lnHaircutper = 0;
                        // tcBackend is a fixed text passed to the service as its first argument.
                        tcBackend = "Oracleyn";
                        double tnLosspercentage = 0;
                        double tnProfitpercentage = 0;

                        tnIncFutPrem = 0;
                        tnMarginModuleApplic = 0;
                        tnEntitlementFilter = 0;
                        tnOssalesper = 0;
                        tnForClearFscBal = 0;

                        tcExchangeFilter = string.Empty;
                        lcIudsstring = string.Empty;
                        lcCudsstring = string.Empty;
                        lcFirmstring = string.Empty;
                        tnProductGroup = 0;

                        tnIncVal = 0;
                        tnProductGroup = 0;


                        // The emptiness check uses DisplayText, but the value is converted from
                        // Text. An empty box means 0, and a negative value stops the request. The
                        // same pattern applies to the profit and haircut boxes below.
                        if (ntxtlosspercentage.DisplayText != "")
                        {
                            tnLosspercentage = Convert.ToDouble(ntxtlosspercentage.Text);

                            if (tnLosspercentage < 0)
                            {
                                MessageHelper.Show("Loss % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            tnLosspercentage = 0;
                        }

                        if (ntxtProfitpercentage.DisplayText != "")
                        {
                            tnProfitpercentage = Convert.ToDouble(ntxtProfitpercentage.Text);
                            if (tnProfitpercentage < 0)
                            {
                                MessageHelper.Show("Profit % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            tnProfitpercentage = 0;
                        }


                        if (ntxtHaircut.DisplayText != "")
                        {
                            lnHaircutper = Convert.ToDouble(ntxtHaircut.Text);

                            if (lnHaircutper < 0)
                            {
                                MessageHelper.Show("Hair Cut % should be greater than or equal to Zero");
                                return;
                            }
                        }
                        else
                        {
                            lnHaircutper = 0;
                        }


                        // Only the range is checked at this point, and both ends are inclusive.
                        // For example, -100 and 100 pass, while 100.5 or -150 are rejected. The
                        // value is converted again further down.
                        if (ntxtOssalesper.DisplayText != "")
                        {
                           double  tnPosper=Convert.ToDouble(ntxtOssalesper.Text);
                           if (Math.Abs(tnPosper) > 100)
                           {
                                MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100");
                                return;
                           }
                          
                        }
                        

                        // The screen is put into its loading state before the firm check, so the
                        // early return below has to undo both steps itself. On the normal path,
                        // the completion handler or a catch block undoes them.
                        base.IsLoading = true;
                        EnableDisable(false);

                        lcIudsstring = string.Empty;
                        lcFirmstring = string.Empty;

                        // At least one firm must be selected. With none selected, there would be
                        // no firm string to send.
                        if (this.ccboFirmnumber.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Firmnumber to Retrieve Data");
                            base.IsLoading = false;
                            EnableDisable(true);
                            return;
                        }

                        IlstCboFirm = ccboFirmnumber.SelectedItems;
                        // Each selected firm code is trimmed and appended with a trailing comma.
                        // For example, codes A1 and B2 give "A1,B2,", which the step below
                        // shortens to "A1,B2". Both strings are built from the same codes.
                        for (int i = 0; i <= IlstCboFirm.Count - 1; i++)
                        {
                            GetFirmMaster loValue = (GetFirmMaster)IlstCboFirm[i];
                            lcFirmcode = loValue.CUSERFIRMCODE.ToString().Trim();
                            lcIudsstring = lcIudsstring + lcFirmcode + ",";
                            lcFirmstring = lcFirmstring + lcFirmcode + ",";
                        }

                        // The last comma is removed only when the string is longer than two
                        // characters. A single one-character code such as "X," therefore keeps its
                        // comma.
                        if (lcFirmstring.Length > 2)
                            lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);
                        if (lcIudsstring.Length > 2)
                            lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 1);

                        tcExchangeFilter = ccboExchange.Text;

                        // lnFilterFlag starts at 0, so both branches leave it at 1. Only
                        // tnProductGroup depends on whether "Product Group" appears in the text.
                        if (cboSelectionCriteria.Text.Contains("Product Group"))
                        {
                            lnFilterFlag = 1 + lnFilterFlag;
                            tnProductGroup = 1;
                        }
                        else
                        {
                            lnFilterFlag = 1;
                            tnProductGroup = 0;
                        }

                        // Each option is detected by looking for a substring in the combo's Text,
                        // and each one maps to a flag of 0 or 1 (or true/false) passed to the
                        // service.
                        bool tbClients;
                        if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
                        {
                            tbClients = true;
                        }
                        else
                        {
                            tbClients = false;
                        }

                        if (cboSelectionCriteria.Text.Contains("Balance Margin"))
                        {
                            tnForClearFscBal = 1;
                        }
                        else
                        {
                            tnForClearFscBal = 0;
                        }

                        if (cboSelectionCriteria.Text.Contains("Ignore Span"))
                        {
                            tnIncVal = 1;
                        }
                        else
                        {
                            tnIncVal = 0;
                        }

                        if (cboSelectionCriteria.Text.Contains("Clear Fin. Balance"))
                        {
                            tnIncFutPrem = 1;
                        }
                        else
                        {
                            tnIncFutPrem = 0;
                        }

                        // Convert.ToInt32 needs an integer string here. A value such as 12.5
                        // passes the range check above but throws FormatException, and is then
                        // handled by the catch below.
                        if (ntxtOssalesper.DisplayText != "")
                        {
                            tnOssalesper = Convert.ToInt32(ntxtOssalesper.Text);
                        }
                        else
                        {
                            tnOssalesper = 0;
                        }

                        if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
                        {
                            tnMarginModuleApplic = 1;
                        }
                        else
                        {
                            tnMarginModuleApplic = 0;
                        }

                        // The "Login Firm Set" option becomes tnIncmasamc, which is 1 when it is
                        // present and 0 otherwise.
                        int tnIncmasamc = 0;
                        if (cboSelectionCriteria.Text.Contains("Login Firm Set"))
                            tnIncmasamc = 1;
                        // These two flags come from Helper.ComboSelectedItem, looked up by option
                        // text. The POA flag on the next line uses the same substring test as the
                        // others.
                        int tnTradTransfer = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");
                        int tnReportSource = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore CUSA Account");
                        int tnPoa_bencom = cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0;
                        // A new service client is created for every double-click and stored in
                        // loSvc1, the field that the completion handler later uses to detach
                        // itself.
                        loSvc1 = ServiceFactory.CreateService1Client();

                        // The handler is attached before the asynchronous call starts, so the
                        // reply cannot arrive without a listener.
                        loSvc1.LD_MarginFundingBreakupCompleted += new EventHandler<LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);
                        // The last argument, "Screen", is the user state that comes back as
                        // e.UserState. The completion handler builds the zoom view only when it
                        // sees that value. The arguments are positional, so their order must match
                        // the service signature.
                        loSvc1.LD_MarginFundingBreakupAsync(tcBackend, tnLoginFilter, tcDbfalias, lnHaircutper, ldTrandt, tnLosspercentage, tnProfitpercentage, tnEntitlementFilter, lnFilterFlag, ldPayindt, ldFopayindt, lcIudsstring, lcCudsstring, tbClients, tnIncVal, tnIncFutPrem, tnOssalesper, tnMarginModuleApplic, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFinancialYear, tcDatacriteria, app.gcFirmnumber, tnForClearFscBal, tnProductGroup, tnIncmasamc, tcClientcode, tcBranchcode, lcXmlFileName, Convert.ToDateTime(dtxtSapn.DateTime), tnTradTransfer, tnReportSource, Convert.ToInt32(spinage.Text), tnPoa_bencom, Convert.ToDateTime(dtxtPOADt.DateTime), p_Error, "Screen");
                    }
                }
                catch (Exception exc)
                {
                    // This restores the screen after any failure in validation or in building the
                    // request. The error is written to the log rather than shown to the user.
                    base.IsLoading = false;
                    EnableDisable(true);
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
            catch (Exception exc)
            {
                // The outer catch only logs the error. It does not touch the loading state.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the breakup request finishes. It checks the status, fills a new MarZoom view
        /// from the zipped result and adds it as a tab, or otherwise shows the error and re-enables
        /// the screen.
        /// </summary>
        private void loSvc1_LD_MarginFundingBreakupCompleted(object sender, LD_MarginFundingBreakupCompletedEventArgs e)
        {
            try
            {
                // The handler is detached first because loSvc1 is a field. If it stayed attached,
                // a later reply on the same client would run this method once more for each extra
                // subscription.
                this.loSvc1.LD_MarginFundingBreakupCompleted -= new EventHandler<LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);

                // A status that starts with "99" leads to the data path, and any other status is
                // shown as a message. A status shorter than two characters makes Substring throw,
                // which is handled by the catch at the end of the method.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    lcFileName = e.Result.ZipName;
                    // Even with a "99" status, a ZipName that starts with "01~" is treated as a
                    // message to show instead of a file name, and the screen is re-enabled.
                    if (lcFileName.Substring(0, 3) == "01~")
                    {
                        MessageHelper.Show(lcFileName);
                        base.IsLoading = false;
                        EnableDisable(true);
                        return;
                    }

                    // Only replies sent with the "Screen" user state build the zoom view.
                    if(e.UserState.Equals("Screen"))
                    {
                    
                            if (e.p_Error.Substring(0, 2) == "99")
                            { 
                                EnableDisable(true);
                                // A new MarZoom view is created for each reply. Horizontal scroll
                                // bars on all eleven grid views are switched off while the grids
                                // are filled and switched back on further down.
                                loMarZoom = new MarZoom();
                                ((DevExpress.Xpf.Grid.TableView)loMarZoom.grvwOne).HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                ((DevExpress.Xpf.Grid.TableView)loMarZoom.grvwTwo).HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                                loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;

                                // Each parsing method unzips and parses e.Result again on its own,
                                // and returns a list whose first element is the typed row list.
                                // The "as" cast gives null if the element is of another type. If a
                                // method fails it returns null, so the ElementAt call throws and
                                // the catch at the end handles it.
                                List<Object> loResult = NetStockPositive(e.Result);
                                loMarZoom.grdThree.ItemsSource = loResult.ElementAt(0) as List<MarRiskMonitor.tblNetstock>;

                                // Rows with positive stock go to grdThree, and rows with negative
                                // stock go to grdOne. A negative row that still has POA or margin
                                // quantity is shown in both grids.
                                List<Object> loResult2 = NetStockNegative(e.Result);
                                loMarZoom.grdOne.ItemsSource = loResult2.ElementAt(0) as List<MarRiskMonitor.tblNetstock>;

                                List<Object> loResult3 = Ossettle(e.Result);
                                loMarZoom.grdTwo.ItemsSource = loResult3.ElementAt(0) as List<MarRiskMonitor.tblOssettle>;

                                List<Object> loResult4 = Finance(e.Result);
                                loMarZoom.grdFour.ItemsSource = loResult4.ElementAt(0) as List<MarRiskMonitor.tblfinance>;
                              
                                // Only the text shown in the box is made absolute. tnFincialPosi
                                // keeps its sign for the net figure computed below.
                                double tnFincialPosi = Convert.ToDouble(lcFinancialPos);
                                lcFinancialPos = Convert.ToString(Math.Abs(tnFincialPosi));
                                loMarZoom.ntxtFinancialPosition.Text = lcFinancialPos;

                                List<Object> loResult5 = Marfinance(e.Result);
                                loMarZoom.grdFive.ItemsSource = loResult5.ElementAt(0) as List<MarRiskMonitor.tblMarfinance>;

                                List<Object> loResult6 = Mfnotional(e.Result);
                                loMarZoom.grdSix.ItemsSource = loResult6.ElementAt(0) as List<MarRiskMonitor.tblMfnotional>;

                                List<Object> loResult7 = Foposition(e.Result);
                                loMarZoom.grdSeven.ItemsSource = loResult7.ElementAt(0) as List<MarRiskMonitor.tblFoposition>;

                                List<Object> loResult8 = Exspantotal(e.Result);
                                loMarZoom.grdEight.ItemsSource = loResult8.ElementAt(0) as List<MarRiskMonitor.tblExspantotal>;

                                List<Object> loResult9 = Spanbreakup(e.Result);
                                loMarZoom.grdNine.ItemsSource = loResult9.ElementAt(0) as List<MarRiskMonitor.tblSpanbreakup>;

                                List<Object> loResult10 = Collateral(e.Result);
                                loMarZoom.grdTen.ItemsSource = loResult10.ElementAt(0) as List<MarRiskMonitor.tblCollateral>;

                                List<Object> loResult11 = Scripcollateral(e.Result);
                                loMarZoom.grdEleven.ItemsSource = loResult11.ElementAt(0) as List<MarRiskMonitor.tblScripcollateral>;

                                // This call's return value is not used. lcTotalNetValue is read
                                // right after it, and the same pattern follows for OsSettlement,
                                // Taxes and PCSpanTotal.
                                List<Object> loResult12 = NetStock(e.Result);
                               
                                double tnTotalNetValue =Convert.ToDouble(lcTotalNetValue);
                                lcTotalNetValue = Convert.ToString(Math.Abs(tnTotalNetValue));
                                loMarZoom.ntxtOsSales.Text=lcTotalNetValue;

                                // tnSettlement is made absolute for the net figure, while the
                                // settlement box shows lcTotalOSSettlement exactly as read.
                                List<Object> loResult13 = OsSettlement(e.Result);
                                double tnSettlement =Convert.ToDouble(lcTotalOSSettlement);
                                tnSettlement=Math.Abs(tnSettlement);
                               
                                loMarZoom.ntxtOsSettlement.Text = lcTotalOSSettlement;



                                // As with the financial position, only the shown text is absolute,
                                // and tnTaxes keeps its sign.
                                List<Object> loResult14 = Taxes(e.Result);
                                double tnTaxes =Convert.ToDouble(lcTaxes);
                                lcTaxes = Convert.ToString(Math.Abs(tnTaxes));
                               
                                loMarZoom.ntxtTaxes.Text = lcTaxes;

                                // No text box is filled from the PC span total. Its absolute value
                                // is used only in the net figure below.
                                List<Object> loResult15 = PCSpanTotal(e.Result);
                                double tnPCSpan =Convert.ToDouble(lcTotalPCSpanTotal);
                                tnPCSpan=Math.Abs(tnPCSpan);
                                                             

                                // Signed values are mixed here with absolute ones (settlement and
                                // PC span). For example, a financial position of -5000, net value
                                // 1200, settlement -300, taxes 50 and PC span -400 give -5000 -
                                // 1200 - 300 - 50 - 400 = -6950.
                                loMarZoom.ntxtNetFinancialDr.Text= Convert.ToString(tnFincialPosi-tnTotalNetValue-tnSettlement-tnTaxes-tnPCSpan);


                                // The loading state ends here, before the scroll bars are restored
                                // and the tab is added.
                                base.IsLoading = false;
                                ((DevExpress.Xpf.Grid.TableView)loMarZoom.grvwOne).HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                ((DevExpress.Xpf.Grid.TableView)loMarZoom.grvwTwo).HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                                loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;

                                // The tab control is moved to the second tab and then back to the
                                // first, so the zoom view opens on its first tab.
                                loMarZoom.tabControl1.SelectedIndex = 1;
                                loMarZoom.tabControl1.SelectedIndex = 0; 
                                loMarZoom.layouttop.IsCollapsed = true;
                                // The view is added as a tab titled with the focused client's
                                // code, which is kept in tcClientcode from the double-click.
                                AddTabItem(loMarZoom, string.Format("Client Zoom - {0}", this.tcClientcode, TitleHint));

                            }
                            else
                            {
                                MessageHelper.Show("Data does not exists for the Criteria Specified");
                                return;
                            }

                        }
                       
                    }
                else
                {
                    // For any status that does not start with "99", the raw status text is shown
                    // and the screen is re-enabled.
                    MessageHelper.Show(e.p_Error);
                    base.IsLoading = false;
                    EnableDisable(true);
                }
            }
            catch (Exception exc)
            {
                // Any failure while filling the view, including a null from a parsing method, ends
                // here. The error is logged and the screen is re-enabled.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
            }
        }
        
       /// <summary>
       /// Builds the rows for the positive-stock grid. A row is kept when NNETSTOCKS is zero or
       /// more, or when it is negative but NPOAQTY or NMARGINQTY is above zero. In that second case
       /// NetStocks is shown as 0. For example, NNETSTOCKS -10 with NPOAQTY 5 is kept with
       /// NetStocks 0. Returns null after logging if anything fails.
       /// </summary>
       public List<Object> NetStockPositive(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                // The zipped result is unpacked in memory and read as XML. lcStream and
                // lcStreamReader are class fields that are replaced on each call.
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement xmlformat = XDocument.Load(lcStreamReader).Root;

                loNetStock = new List<MarRiskMonitor.tblNetstock>();
                // A missing numeric element makes the double cast or .Value throw, which sends the
                // call to the catch. Missing text elements become a single space. A flag element
                // whose value is "0" shows as "N", and any other value shows as "Y".
                loNetStock = xmlformat.Descendants("tblNetstock").Where(xmldata => Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) >= 0 || (Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0 && (Convert.ToDouble(xmldata.Element("NPOAQTY").Value) > 0 || Convert.ToDouble(xmldata.Element("NMARGINQTY").Value) > 0))).Select(xmldata => new MarRiskMonitor.tblNetstock
                {
                    ClientCode = ((string)xmldata.Element("CCLIENTCODE") ?? " "),
                    MutualScrip = xmldata.Element("NMUTUALSCRIP").Value == "0" ? "N" : "Y",
                    ScripCode = ((string)xmldata.Element("CSCRIPCODE") ?? " "),
                    ScripName = ((string)xmldata.Element("CSCRIPNAME") ?? " "),
                    Approved = xmldata.Element("NAPPROVED").Value == "0" ? "N" : "Y",
                    Illiquid = xmldata.Element("NILLIQUID").Value == "0" ? "N" : "Y",
                    NetStocks = (double)xmldata.Element("NNETSTOCKS") < 0 ? 0 : (double)xmldata.Element("NNETSTOCKS"),
                    MarketRate = (double)xmldata.Element("NMARKETRATE"),
                    BenBValue = (double)xmldata.Element("NBENBVALUE"),
                    BenValue = (double)xmldata.Element("NBENVALUE"),
                    MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                    MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                    PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                    PoaValue = (double)xmldata.Element("NPOAVALUE"),
                    Freepoaqty = (double)xmldata.Element("NFREEPOAQTY"),
                    FreePoabvalue = (double)xmldata.Element("NFREEPOABVALUE"),
                    FreePoavalue = (double)xmldata.Element("NFREEPOAVALUE"),
                    CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                    CollValue = (double)xmldata.Element("NCOLLVALUE"),
                    OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                    OsSales = (double)xmldata.Element("NOSSALES"),
                    POAQty = (double)xmldata.Element("NPOAQTY"),
                    MarginQty = (double)xmldata.Element("NMARGINQTY"),
                    ValFactor = (double)xmldata.Element("NVALFACTOR")
                }).ToList();

                // The list is wrapped as the only element of loResult so callers can read it with
                // ElementAt(0).
                loResult.Add(loNetStock);
                // This collapses the top layout of this control, not of the zoom view.
                lyoutTop.IsCollapsed = true;
                
                return loResult;
            }
            catch (Exception exc)
            {
                // On failure, the error is logged, the screen is re-enabled and null is returned.
                // The caller's ElementAt then throws on that null.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Builds the rows for the negative-stock grid from the tblNetstock rows whose NNETSTOCKS
        /// is below zero. Unlike the positive list, these rows keep their negative stock figure.
        /// </summary>
        public List<Object> NetStockNegative(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement xmlformat = XDocument.Load(lcStreamReader).Root;

                loNetStock = new List<MarRiskMonitor.tblNetstock>();
                // Missing text elements become "Default Name". OsSales is made positive by
                // removing every '-' from the text before parsing, so "-250.5" becomes 250.5. The
                // free-POA fields and MarginQty are not assigned in this list.
                loNetStock = xmlformat.Descendants("tblNetstock").Where(xmldata => Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0).Select(xmldata => new MarRiskMonitor.tblNetstock
                {
                    ClientCode = ((string)xmldata.Element("CCLIENTCODE") ?? "Default Name"),
                    MutualScrip = xmldata.Element("NMUTUALSCRIP").Value == "0" ? "N" : "Y",
                    ScripCode = ((string)xmldata.Element("CSCRIPCODE") ?? "Default Name"),
                    ScripName = ((string)xmldata.Element("CSCRIPNAME") ?? "Default Name"),
                    Approved = xmldata.Element("NAPPROVED").Value == "0" ? "N" : "Y",
                    Illiquid = xmldata.Element("NILLIQUID").Value == "0" ? "N" : "Y",
                    NetStocks = (double)xmldata.Element("NNETSTOCKS"),
                    MarketRate = (double)xmldata.Element("NMARKETRATE"),
                    BenBValue = (double)xmldata.Element("NBENBVALUE"),
                    BenValue = (double)xmldata.Element("NBENVALUE"),
                    MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                    MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                    PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                    PoaValue = (double)xmldata.Element("NPOAVALUE"),
                    CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                    CollValue = (double)xmldata.Element("NCOLLVALUE"),
                    OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                    OsSales = (Convert.ToDouble((xmldata.Element("NOSSALES").Value).Replace("-",""))),
                    POAQty = (double)xmldata.Element("NPOAQTY"),
                    ValFactor = (double)xmldata.Element("NVALFACTOR")
                }).ToList();

                // The list is wrapped the same way as in NetStockPositive, so the caller reads it
                // through ElementAt(0).
                loResult.Add(loNetStock);
                lyoutTop.IsCollapsed = true;
                
                return loResult;
            }
            catch (Exception exc)
            {
                // The failure handling matches NetStockPositive: the error is logged, the screen
                // is re-enabled and null is returned.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

    }
}
