/*
 * Handles the replies to the TransactionBook control's asynchronous report requests and turns each
 * reply into output. The mClient handlers pass the returned zip name and stream to
 * PrintFactory.PrintData. The mWindowRep handlers unzip the reply as XML, fill a DevExpress
 * XtraReport's parameters with the zip's base name, dates, company details and combo box text, and
 * hand that report to a new ReportModel. Every handler detaches itself from its proxy event and
 * clears IsLoading, so the caller has to subscribe again before each request. OptionType and
 * _PrintOptionsSC.OutputIndex choose the report or output mode, and they are read when the reply
 * arrives, not when the request was sent.
 */
using System;
using FenraTo.LDErrorWriter;
using System.ServiceModel;

using System.Windows;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using System.Windows.Controls;
using Model;
using DevExpress.XtraReports.UI;
using TalteTra;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.Web.Reports;
using System.Windows.Threading;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds an on-screen BasketTradeRpt from the report-data service's basket reply, covering
        /// the single day in dtTransaction.
        /// </summary>
        private void mWindowRep_getDosBasketCompleted(object sender, FenraTo.ReportDataProxy.getDosBasketCompletedEventArgs e)
        {
            try
            {
                // Detaching makes the handler one-shot. If it stayed attached, the next
                // subscription for a new request would add a second copy, and each later reply
                // would run this code twice.
                mWindowRep.getDosBasketCompleted -= mWindowRep_getDosBasketCompleted;
                IsLoading = false;
                // An error only shows a fixed message here. The result check that follows is a
                // separate test and is still made.
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                // When the result is null and no exception is raised, the handler ends without a
                // report or a message.
                if (e.Result != null)
                {
                    // Unzipping comes before the report is created. The report itself is given
                    // only the zip's base name, not the stream.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);

                    BasketTradeRpt rpt = new BasketTradeRpt();
                    // Replace removes every ".zip" in the name, so "basket.zip" becomes "basket".
                    // Hiding the parameter keeps it out of the report's parameter panel.
                    rpt.Parameters["BasketXML"].Value = e.Result.ZipName.Replace(".zip","");
                    rpt.Parameters["BasketXML"].Visible = false;
                    // The "dd/MM/yyyy" format puts the day first, and "/" stands for the current
                    // culture's date separator.
                    rpt.Parameters["TransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    // Start and end are the same day in this handler because only dtTransaction is
                    // used.
                    rpt.Parameters["tcEndDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    // An empty option type is passed here, while the Sauda and Pledge handlers
                    // pass OptionType into the same report class.
                    rpt.Parameters["tcOptionType"].Value = "";
                    
                    // The new ReportModel is not stored anywhere; the report and this control are
                    // handed to its constructor.
                    new ReportModel(rpt, this);
                }
            }
            catch (Exception ex)
            {
                // Clearing the flag again covers an exception thrown before the assignment in the
                // try block.
                IsLoading = false;
                // Exceptions are written to the error log with the current method's name and are
                // not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the main report service's basket reply to PrintFactory as a named zip stream.
        /// </summary>
        private void mClient_getDosBasketCompleted(object sender, FenraTo.MainReportProxy.getDosBasketCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaching here keeps this handler from running for replies to later requests
                // that subscribe again.
                mClient.getDosBasketCompleted-= mClient_getDosBasketCompleted;
                // Output happens only when ErrorHandle returns true for the error value. A false
                // return skips both printing and the no-data message.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        // Index 0, 1 and 3 reach PrintData as modes 1, 2 and 4 (index plus one).
                        // Any other index, including 2, produces no output from this handler.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                    else 
                    {
                        // The date editor is passed along with the text and caption here, unlike
                        // the no-data messages in the other handlers.
                        MessageHelper.Show("No Data Exist", "No Data", dtTransaction);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        
        /// <summary>
        /// Prints the main report service's daily transaction reply. Besides the usual steps, it
        /// also stops myFlipper's timer, and its body is not wrapped in a try block.
        /// </summary>
        private void mClient_getDailyTransactionDosCompleted(object sender, FenraTo.MainReportProxy.getDailyTransactionDosCompletedEventArgs e)
        {
            IsLoading = false;
            // The timer is stopped before the error check, so it stops whether or not data came
            // back.
            myFlipper.StopTimer();
            mClient.getDailyTransactionDosCompleted -= mClient_getDailyTransactionDosCompleted;
            // Same gate as the other mClient handlers: nothing runs unless ErrorHandle returns
            // true.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result != null)
                {
                    // OutputIndex 0, 1 or 3 maps to PrintData mode 1, 2 or 4. Other values leave
                    // the reply unused.
                    if (_PrintOptionsSC.OutputIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                    }
                }
                else
                {
                    // A null result with no error is reported as a bad code choice, not as a
                    // service failure.
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                }
            }
        }

        /// <summary>
        /// Builds a DailyTransactionSumm report from the report-data service's daily transaction
        /// reply, with company details taken from CurrentCompany.
        /// </summary>
        private void mWindowRep_getDailyTransactionDosCompleted(object sender, FenraTo.ReportDataProxy.getDailyTransactionDosCompletedEventArgs e)
        {
            // The event is detached before the error check, so a failed request also leaves the
            // handler detached.
            mWindowRep.getDailyTransactionDosCompleted-= mWindowRep_getDailyTransactionDosCompleted;
            IsLoading = false;
            // On error, a fixed message is shown and the rest of the handler is skipped.
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                // The XML is expanded before the report object is created and given the base name
                // below.
                DeCompressor.UnZipFile(e.Result, ".xml", false);

                DailyTransactionSumm ddRpt = new DailyTransactionSumm();
                // Phone, address lines and financial year are read from CurrentCompany when the
                // reply arrives.
                ddRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                ddRpt.Parameters["pcAdd1"].Value = CurrentCompany.address1;
                ddRpt.Parameters["pcAdd2"].Value = CurrentCompany.address2;
                ddRpt.Parameters["pcFinYear"].Value = CurrentCompany.FinancialYear;
                // The transaction date and the ledger date both come from dtTransaction.
                ddRpt.Parameters["pcTransactionDt"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                ddRpt.Parameters["pcLedgerDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                // pcZipFileName gets the zip name with ".zip" removed, so "daily.zip" becomes
                // "daily", as in the other report paths.
                ddRpt.Parameters["pcZipFileName"].Value = e.Result.ZipName.Replace(".zip","");
                new ReportModel(ddRpt, this);
            }
        }

        /// <summary>
        /// Prints the demat register reply from the main report service, following the same
        /// ErrorHandle check and index mapping as the other mClient print handlers.
        /// </summary>
        private void mClient_getDosDematregisterCompleted(object sender, FenraTo.MainReportProxy.getDosDematregisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getDosDematregisterCompleted -= mClient_getDosDematregisterCompleted;

                // Printing and the no-data message both depend on ErrorHandle returning true.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        // Index 0, 1 and 3 become modes 1, 2 and 4. Index 2 and other values print
                        // nothing.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                    else
                    {
                        // This message appears only for a null result that passed the error check.
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // BeginInvoke queues the focus change on the dispatcher, so it runs after this
                // handler has returned and puts the cursor back in the date editor.
                this.Dispatcher.BeginInvoke(()=> { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles the main report service's Sauda register reply. Output index 2 combined with one
        /// of four option types builds an on-screen report from the unzipped XML. Every other
        /// combination goes through the PrintData index mapping.
        /// </summary>
        private void mClient_getDosSaudaregisterCompleted(object sender, FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getDosSaudaregisterCompleted -= mClient_getDosSaudaregisterCompleted;
                // The error object itself is passed to MessageHelper here; this handler does not
                // call ErrorHandle.
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Each of the four report branches needs both a matching OptionType and
                    // OutputIndex 2. Index 2 with any other option type falls into the else
                    // branch, which prints nothing for index 2.
                    if (OptionType == "brMarginPled2898" && _PrintOptionsSC.OutputIndex == 2)
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        BasketTradeRpt rpt = new BasketTradeRpt();
                        rpt.Parameters["BasketXML"].Visible = false;
                        rpt.Parameters["TransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        // The end date comes from dtToTransaction, so this report covers a range,
                        // unlike the basket handlers, which repeat dtTransaction.
                        rpt.Parameters["tcEndDate"].Value = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        rpt.Parameters["tcOptionType"].Value = OptionType;

                        // The base name is set last, after the dates and option type. With
                        // "sauda.zip" the value would be "sauda".
                        rpt.Parameters["BasketXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(rpt, this);
                        return;
                    }
                    else if (OptionType == "brAddonUtili2892" && _PrintOptionsSC.OutputIndex == 2)
                    {
                        // Same report class and parameters as the branch above; only the
                        // OptionType value passed in tcOptionType differs.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        BasketTradeRpt rpt = new BasketTradeRpt();
                        rpt.Parameters["BasketXML"].Visible = false;
                        rpt.Parameters["TransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        rpt.Parameters["tcEndDate"].Value = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        rpt.Parameters["tcOptionType"].Value = OptionType;

                        rpt.Parameters["BasketXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(rpt, this);
                    }
                    else if (OptionType == "brMarginPled2888" && _PrintOptionsSC.OutputIndex == 2)
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        // These two option types use SpanMarginClientRpt. It takes StartDate and
                        // EndDate and receives the base name through MarginXML instead of
                        // BasketXML.
                        SpanMarginClientRpt MarginRpt = new SpanMarginClientRpt();
                        MarginRpt.Parameters["StartDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        MarginRpt.Parameters["EndDate"].Value = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        MarginRpt.Parameters["tcOptionType"].Value = OptionType;

                        // MarginXML gets the zip name without its extension, as in the basket
                        // branches.
                        MarginRpt.Parameters["MarginXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(MarginRpt, this);
                    }
                    else if (OptionType == "brclistats2894" && _PrintOptionsSC.OutputIndex == 2)
                    {
                        // Identical to the branch above except for the option type that selects it
                        // and is passed through.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        SpanMarginClientRpt MarginRpt = new SpanMarginClientRpt();
                        MarginRpt.Parameters["StartDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        MarginRpt.Parameters["EndDate"].Value = dtToTransaction.DateTime.ToString("dd/MM/yyyy");
                        MarginRpt.Parameters["tcOptionType"].Value = OptionType;

                        MarginRpt.Parameters["MarginXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(MarginRpt, this);
                    }
                    else
                    {
                        // The same mapping as in the other mClient handlers: index 0, 1 or 3
                        // becomes mode 1, 2 or 4.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Returns focus to the transaction date after the handler ends, the same way the
                // other catch blocks do.
                this.Dispatcher.BeginInvoke(()=> { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Prints the notional register reply from the main report service, with the same error
        /// gate, index mapping and no-data message as the demat handler.
        /// </summary>
        private void mClient_getDosNotionalRegisterCompleted(object sender, FenraTo.MainReportProxy.getDosNotionalRegisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getDosNotionalRegisterCompleted -= mClient_getDosNotionalRegisterCompleted;
                // Nothing is printed or shown unless ErrorHandle returns true.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        // Index 0, 1 and 3 become PrintData modes 1, 2 and 4; other indexes print
                        // nothing.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Prints the NBFC register reply from the main report service; the flow matches the
        /// notional and demat handlers.
        /// </summary>
        private void mClient_getDosNBFCRegisterCompleted(object sender, FenraTo.MainReportProxy.getDosNBFCRegisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detached after IsLoading is cleared, so one reply runs this handler once.
                mClient.getDosNBFCRegisterCompleted -= mClient_getDosNBFCRegisterCompleted;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        // Index plus one gives the PrintData mode: 0 gives 1, 1 gives 2, and 3
                        // gives 4.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Prints the pledge register reply from the main report service through the same
        /// ErrorHandle check and index mapping.
        /// </summary>
        private void mClient_getDosPledgeRegisterCompleted(object sender, FenraTo.MainReportProxy.getDosPledgeRegisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getDosPledgeRegisterCompleted -= mClient_getDosPledgeRegisterCompleted;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        // As in the other mClient handlers, index 2 is not routed to PrintData
                        // here.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _PrintOptionsSC.OutputIndex + 1, null);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Builds a window report from the report-data service's Sauda register reply. Two
        /// OptionType values each select a report class. Any other value leaves the reply unused
        /// after IsLoading is cleared, and the zip is not even expanded.
        /// </summary>
        private void mWindowRep_getDosSaudaregisterCompleted(object sender, FenraTo.ReportDataProxy.getDosSaudaregisterCompletedEventArgs e)
        {
            try
            {
                mWindowRep.getDosSaudaregisterCompleted -= mWindowRep_getDosSaudaregisterCompleted;
                IsLoading = false;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Unzipping happens inside each branch, so an unmatched option type never
                    // expands the file.
                    if (OptionType == "brMainReport485")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        TransactionBookWinRep rpt = new TransactionBookWinRep();
                        rpt.Parameters["TransactionBook"].Value = e.Result.ZipName.Replace(".zip", "");
                        // Each parameter here is set and then hidden, so its value comes only from
                        // code and the parameter panel does not list it.
                        rpt.Parameters["TransactionBook"].Visible = false;
                        rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        rpt.Parameters["pcTelnoFen"].Visible = false;
                        rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        rpt.Parameters["lcFinancialYear"].Visible = false;
                        // Both address lines are joined with a single space into one parameter
                        // value.
                        rpt.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        rpt.Parameters["pcAddress"].Visible = false;
                        rpt.Parameters["Datetrans"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        rpt.Parameters["Datetrans"].Visible = false;
                        // The combo boxes' displayed text is read when the reply arrives. If the
                        // user changes a selection while the request runs, the report receives the
                        // new text.
                        rpt.Parameters["lcTransType"].Value = cboTransType.Text;
                        rpt.Parameters["lcTransType"].Visible = false;
                        rpt.Parameters["lcBookExchVall"].Value = cboExchangeBooktype.Text;
                        rpt.Parameters["lcBookExchVall"].Visible = false;
                        new ReportModel(rpt, this);
                    }
                    else if (OptionType == "brBrokerageD344")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        // Takes the same company, date and combo parameters as the branch above,
                        // but the base name goes in TransWiseBrok.
                        TransWiseBrokRep Fund1 = new TransWiseBrokRep();
                        Fund1.Parameters["TransWiseBrok"].Value = e.Result.ZipName.Replace(".zip", "");
                        Fund1.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        Fund1.Parameters["pcTelnoFen"].Visible = false;
                        Fund1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        Fund1.Parameters["lcFinancialYear"].Visible = false;
                        Fund1.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        Fund1.Parameters["pcAddress"].Visible = false;
                        Fund1.Parameters["Datetrans"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        Fund1.Parameters["Datetrans"].Visible = false;
                        Fund1.Parameters["lcTransType"].Value = cboTransType.Text;
                        Fund1.Parameters["lcTransType"].Visible = false;
                        Fund1.Parameters["lcBookExchVall"].Value = cboExchangeBooktype.Text;
                        Fund1.Parameters["lcBookExchVall"].Visible = false;
                        new ReportModel(Fund1, this);
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds a NotionalReg report from the report-data service's notional register reply,
        /// filling in company, date and combo box values.
        /// </summary>
        private void mWindowRep_getDosNotionalRegisterCompleted(object sender, FenraTo.ReportDataProxy.getDosNotionalRegisterCompletedEventArgs e)
        {
            try
            {
                mWindowRep.getDosNotionalRegisterCompleted -= mWindowRep_getDosNotionalRegisterCompleted;
                IsLoading = false;
                // An error shows the error object and skips unzipping and report creation.
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Every reply without an error is unzipped here; no option type check applies
                    // in this handler.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    NotionalReg Notion = new NotionalReg();
                    Notion.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    Notion.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    // The two address lines stay in separate parameters here, unlike the Sauda
                    // window report, which joins them.
                    Notion.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                    Notion.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                    Notion.Parameters["pcTransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    Notion.Parameters["pcTransType"].Value = cboTransType.Text;
                    Notion.Parameters["pcBookExchVall"].Value = cboExchangeBooktype.Text;
                    // cRptZipFileName carries the base name, so "notional.zip" becomes "notional".
                    Notion.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    new ReportModel(Notion, this);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(()=> { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the on-screen report for the report-data service's pledge register reply. The
        /// report class depends on OptionType.
        /// </summary>
        private void mWindowRep_getDosPledgeRegisterCompleted(object sender, FenraTo.ReportDataProxy.getDosPledgeRegisterCompletedEventArgs e)
        {
            try
            {
                mWindowRep.getDosPledgeRegisterCompleted -= mWindowRep_getDosPledgeRegisterCompleted;
                IsLoading = false;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // These two option types reuse BasketTradeRpt, with dtTransaction as both
                    // start and end date. Every other option type gets PledgeReg.
                    if (OptionType == "brMarginPled2885" || OptionType == "brMarginPled2886")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        BasketTradeRpt rpt = new BasketTradeRpt();
                        rpt.Parameters["BasketXML"].Visible = false;
                        rpt.Parameters["TransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        rpt.Parameters["tcEndDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        // Passing OptionType lets the one BasketTradeRpt class serve both option
                        // types that reach this branch.
                        rpt.Parameters["tcOptionType"].Value = OptionType;

                        rpt.Parameters["BasketXML"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(rpt, this);
                    }
                    else
                    {
                        // The fallback branch covers any option type, including empty or null
                        // ones, because a failed string comparison lands here.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        PledgeReg Pledge = new PledgeReg();
                        // PledgeReg takes the base name through cRptZipFileName, the same
                        // parameter name NotionalReg uses.
                        Pledge.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        Pledge.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        Pledge.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        Pledge.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                        Pledge.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                        Pledge.Parameters["pcTransactionDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                        new ReportModel(Pledge, this);
                    }
                }
            }
            catch (Exception ex)
            {
                // Clears the loading state, queues the date focus and logs the exception, the same
                // steps as the other catch blocks.
                IsLoading = false;
                this.Dispatcher.BeginInvoke(()=> { dtTransaction.Focus(); });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
