using System;
using System.Collections.Generic;
using System.Windows;

namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient
    {

        private sealed class GetExportdematCall
        {
            public MyServiceClient Client;
            public string tcDatacriteria;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public int tnIncludebeneficiary;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnConfirmationStment;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string ctxtAlphaSelFrom;
            public string ctxtAlphaSelTo;
            public string ctxtCompNamFrom;
            public string ctxtCompNamTo;
            public string UDSstr;
            public int redAlpha;
            public int redRange;
            public int redUds;
            public int chkEntAcc;
            public int chkAlphaSel;
            public int tnEconfirmFlag;
            public object userState;

            /// <summary>
            /// Same shape as the other calls: run on the current thread, catch everything, then
            /// post the completion to the UI thread.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                // Unlike the portfolio call, OutputType here is a list and starts as null. A
                // failed call, or one that never assigns it, delivers null to handlers.
                completion.OutputType = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The out list leads the remote argument list, while on the in-process
                        // path it is a ref just before tnEconfirmFlag. The two orders differ, so
                        // change them together.
                        completion.Result = proxy.getExportdemat(out completion.OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tnEconfirmFlag);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetExportdematCall Call;
                public Exception Error;
                public Model.clsZipFile Result;
                public List<string> OutputType;

                /// <summary>
                /// Results array is (Result, OutputType) in that order. A null handler means the
                /// outcome is discarded.
                /// </summary>
                public void Raise()
                {
                    // Handler is read at raise time on the UI thread, so a handler attached or
                    // removed before then is the one honoured.
                    if (Call.Client.aduu != null)
                        Call.Client.aduu(Call.Client, new getExportdematCompletedEventArgs(new object[] { Result, OutputType }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetEarlyDpDetailsCall
        {
            public MyServiceClient Client;
            public object userState;

            /// <summary>
            /// Takes no request parameters; only the tier choice and userState vary.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote client is created per call, so each request gets its own
                        // proxy instance.
                        completion.Result = proxy.GetEarlyDpDetails();
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetEarlyDpDetailsCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // Results array holds only Result.
                    if (Call.Client.aduv != null)
                        Call.Client.aduv(Call.Client, new GetEarlyDpDetailsCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetEarlypayInCall
        {
            public MyServiceClient Client;
            public int tnLastserialno;
            public string tcDpid;
            public string tcDepository;
            public int tnOptionselected;
            public string tcExchangecode;
            public DateTime tdExecutiondate;
            public int tnEntireserialno;
            public int tnStartserial;
            public int tnEndserial;
            public string tcCashsettlementfilter;
            public string tcExcashsettlementfilter;
            public string tcOperation;
            public int tnReinitialize;
            public int tnClubisin;
            public string tcOrderby;
            public string tcDematsettlementfilter;
            public bool tlPrincipaltoearlypayin;
            public DateTime tdTransactiondate;
            public object userState;

            /// <summary>
            /// Runs the early pay-in request with 18 positional arguments. The in-process and
            /// remote lists share one order, so a swap of two same-typed arguments (for example
            /// tnStartserial and tnEndserial) would still compile.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.GetEarlypayIn(tnLastserialno, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcCashsettlementfilter, tcExcashsettlementfilter, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tcDematsettlementfilter, tlPrincipaltoearlypayin, tdTransactiondate);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetEarlypayInCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // Results array holds only Result. A null handler drops the outcome.
                    if (Call.Client.aduw != null)
                        Call.Client.aduw(Call.Client, new GetEarlypayInCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetEarlypayinDosFileCall
        {
            public MyServiceClient Client;
            public string DpName;
            public string tcAction;
            public string Address;
            public string DpId;
            public string MarketType;
            public string Vallan;
            public DateTime Executiondate;
            public string SerialNo;
            public int tnNoOfCopies;
            public int lnExtraBlankLine;
            public string tcFilenName;
            public List<Model.EarlyPayinSC> lstEarlypayin;
            public int tnActualDeliveries;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                // lstNotional is filled through ref (in-process) or out (remote). It stays null if
                // the call throws before assigning it.
                completion.lstNotional = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The out list comes first on the remote path but last (as ref) on the
                        // in-process path.
                        completion.Result = proxy.getEarlypayinDosFile(out completion.lstNotional, DpName, tcAction, Address, DpId, MarketType, Vallan, Executiondate, SerialNo, tnNoOfCopies, lnExtraBlankLine, tcFilenName, lstEarlypayin, tnActualDeliveries);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetEarlypayinDosFileCall Call;
                public Exception Error;
                public Model.clsZipFile Result;
                public List<Model.EarlyPayinSC> lstNotional;

                public void Raise()
                {
                    // Results array is (Result, lstNotional). Handlers must read them in that
                    // order.
                    if (Call.Client.adux != null)
                        Call.Client.adux(Call.Client, new getEarlypayinDosFileCompletedEventArgs(new object[] { Result, lstNotional }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GenerateCliPwdCall
        {
            public MyServiceClient Client;
            public int tnEntireclient;
            public string tcStartclient;
            public string tcEndclient;
            public int tnTimeselection;
            public DateTime tdStartDate;
            public DateTime tdEndDate;
            public int tnResetPwd;
            public int tnCliCodeasPwd;
            public string tcCliCodeSelection;
            public int tnPwdLength;
            public int tnLowercaseChar;
            public int tnNumericChar;
            public int tnUppercaseChar;
            public int tnSpecialChar;
            public string tcClientcodefilter;
            public string OptionName;
            public object userState;

            /// <summary>
            /// Client password generation. The parameter list is identical to
            /// GetPasswordDetailsCall and nearly identical to SendPDFforPWDCall, which adds txtmsg
            /// before OptionName.
            /// </summary>
            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.GenerateCliPwd(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GenerateCliPwdCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // Results array holds only the generated file. Errors arrive in Error with
                    // Result possibly null.
                    if (Call.Client.aduy != null)
                        Call.Client.aduy(Call.Client, new GenerateCliPwdCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetgeneratePwdDosFileCall
        {
            public MyServiceClient Client;
            public string FileName;
            public string tcOutputFileName;
            public int tnNoOfCopies;
            public string tcOutput;
            public string tcCompnayName;
            public string RunDate;
            public string RunTime;
            public string OptionName;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.GetgeneratePwdDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                // Posted after the try/catch so that both success and failure reach the UI thread.
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetgeneratePwdDosFileCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    if (Call.Client.aduz != null)
                        Call.Client.aduz(Call.Client, new GetgeneratePwdDosFileCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class SendPDFforPWDCall
        {
            public MyServiceClient Client;
            public int tnEntireclient;
            public string tcStartclient;
            public string tcEndclient;
            public int tnTimeselection;
            public DateTime tdStartDate;
            public DateTime tdEndDate;
            public int tnResetPwd;
            public int tnCliCodeasPwd;
            public string tcCliCodeSelection;
            public int tnPwdLength;
            public int tnLowercaseChar;
            public int tnNumericChar;
            public int tnUppercaseChar;
            public int tnSpecialChar;
            public string tcClientcodefilter;
            public string txtmsg;
            public string OptionName;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.SendPDFforPWD(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, txtmsg, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public SendPDFforPWDCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // Results array holds only Result.
                    if (Call.Client.adva != null)
                        Call.Client.adva(Call.Client, new SendPDFforPWDCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetPasswordDetailsCall
        {
            public MyServiceClient Client;
            public int tnEntireclient;
            public string tcStartclient;
            public string tcEndclient;
            public int tnTimeselection;
            public DateTime tdStartDate;
            public DateTime tdEndDate;
            public int tnResetPwd;
            public int tnCliCodeasPwd;
            public string tcCliCodeSelection;
            public int tnPwdLength;
            public int tnLowercaseChar;
            public int tnNumericChar;
            public int tnUppercaseChar;
            public int tnSpecialChar;
            public string tcClientcodefilter;
            public string OptionName;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.getPasswordDetails(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetPasswordDetailsCall Call;
                public Exception Error;
                /// <summary>
                /// This call's result is a string, not a zip file. Handlers receive it as the only
                /// element of the results array.
                /// </summary>
                public string Result;

                public void Raise()
                {
                    // Results array holds only the string Result.
                    if (Call.Client.advb != null)
                        Call.Client.advb(Call.Client, new getPasswordDetailsCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetCollStatmentRptCall
        {
            public MyServiceClient Client;
            public int tnAngleselection;
            public string tcClientfilter;
            public string tcStartclientname;
            public string tcEndclientname;
            public DateTime tdStartTransactiondate;
            public DateTime tdEndTransactiondate;
            public string tcStatus;
            public string tcExchangecode;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.GetCollStatmentRpt(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetCollStatmentRptCall Call;
                public Exception Error;
                /// <summary>
                /// The collateral statement result is a string.
                /// </summary>
                public string Result;

                public void Raise()
                {
                    // Results array holds only the string Result.
                    if (Call.Client.advc != null)
                        Call.Client.advc(Call.Client, new GetCollStatmentRptCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetITTurnoverSummCall
        {
            public MyServiceClient Client;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string tcOptionType;
            public string tcReportOutput;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                // tcOutput starts empty so it can be passed by ref. An error leaves the empty
                // string in the event.
                completion.tcOutput = string.Empty;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote path returns tcOutput as a leading out parameter. The
                        // in-process path takes it as the trailing ref.
                        completion.Result = proxy.getITTurnoverSumm(out completion.tcOutput, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, tcOptionType, tcReportOutput);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetITTurnoverSummCall Call;
                public Exception Error;
                public Model.clsZipFile Result;
                public string tcOutput;

                public void Raise()
                {
                    // Results array is (Result, tcOutput) in that order.
                    if (Call.Client.advd != null)
                        Call.Client.advd(Call.Client, new getITTurnoverSummCompletedEventArgs(new object[] { Result, tcOutput }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetInvoicenumberCall
        {
            public MyServiceClient Client;
            public int tnAngleselection;
            public string tcMainstring;
            public string tcSubstring;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public long tnStartinvoicenumber;
            public long tnEndinvoicenumber;
            public int tnParticularbranch;
            public string tcBranchfilter;
            public int tnEntireZone;
            public string tcZonefilter;
            public int tnEntireregion;
            public string tcRegionfilter;
            public string tcServicestate;
            public string tcDigProvider;
            public string tcFilePath;
            public bool lDebitNote;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                // The two XML names start empty and the digital file starts null. On an error, the
                // event carries these initial values.
                completion.tcXMLFileName = string.Empty;
                completion.tcXMLClientFileName = string.Empty;
                completion.tcDigFileName = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.getInvoicenumber(out completion.tcXMLFileName, out completion.tcXMLClientFileName, out completion.tcDigFileName, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnStartinvoicenumber, tnEndinvoicenumber, tnParticularbranch, tcBranchfilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcServicestate, tcDigProvider, tcFilePath, lDebitNote);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetInvoicenumberCall Call;
                public Exception Error;
                public Model.clsZipFile Result;
                public string tcXMLFileName;
                public string tcXMLClientFileName;
                /// <summary>
                /// Despite its name, this holds a zip file object, not a string.
                /// </summary>
                public Model.clsZipFile tcDigFileName;

                public void Raise()
                {
                    // Results array order is Result, tcXMLFileName, tcXMLClientFileName,
                    // tcDigFileName. It must match the event-args class.
                    if (Call.Client.adve != null)
                        Call.Client.adve(Call.Client, new getInvoicenumberCompletedEventArgs(new object[] { Result, tcXMLFileName, tcXMLClientFileName, tcDigFileName }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetSpanLatepayPDFCall
        {
            public MyServiceClient Client;
            /// <summary>
            /// A single parameter object carries every request setting. Its contents are passed
            /// through unchanged to either tier.
            /// </summary>
            public Model.ModBreakupParamSC _param;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.GetSpanLatepayPDF(_param);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetSpanLatepayPDFCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // Results array holds only Result.
                    if (Call.Client.advf != null)
                        Call.Client.advf(Call.Client, new GetSpanLatepayPDFCompletedEventArgs(new object[] { Result }, Error, false, Call.userState));
                }
            }
        }

        private sealed class GetPoaToNbfcBenDosFileCall
        {
            public MyServiceClient Client;
            public string tcDpId;
            public string tcDepository;
            public string tcAction;
            public DateTime tdExecutiondate;
            public string tcSerialNo;
            public int tnNoOfCopies;
            public string tcFileName;
            public List<Model.getPOAtoNBFCBeneficiary> lstPoaToNbfcBen;
            public object userState;

            public void Run()
            {
                Completion completion = new Completion();
                completion.Call = this;
                completion.Error = null;
                completion.Result = null;
                try
                {
                    if (Client.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        completion.Result = proxy.getPoaToNbfcBenDosFile(tcDpId, tcDepository, tcAction, tdExecutiondate, tcSerialNo, tnNoOfCopies, tcFileName, lstPoaToNbfcBen);
                    }
                }
                catch (Exception ex)
                {
                    completion.Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(completion.Raise));
            }

            internal sealed class Completion
            {
                public GetPoaToNbfcBenDosFileCall Call;
                public Exception Error;
                public Model.clsZipFile Result;

                public void Raise()
                {
                    // The second result is the request's own input list (Call.lstPoaToNbfcBen),
                    // not a value returned by the service. Handlers get back the same list
                    // reference that was sent.
                    if (Call.Client.advg != null)
                        Call.Client.advg(Call.Client, new getPoaToNbfcBenDosFileCompletedEventArgs(new object[] { Result, Call.lstPoaToNbfcBen }, Error, false, Call.userState));
                }
            }
        }

        private sealed partial class glq
        {
            /// <summary>
            /// Field bag for a settlement-style request. The owning client is held in awga. Apart
            /// from userState, every field is passed positionally, so field order does not matter
            /// here but argument order at the call site does.
            /// </summary>
            public MyServiceClient awga;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnEntirebooktype;
            public string tcBooktypecode;
            public int tnStartsettlement;
            public int tnEndSettlement;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public int tnIgnorefirmnumber;
            public int tnAngleSelection;
            public string tcMainString;
            public string tcSubString;
            public int tnIgnoreexchange;
            public string tcHavingfilter;
            public string tcTransactiontype;
            public bool tlIgnorebroughtforward;
            public string tcClientfilter;
            public int tnIgnoreExtra;
            public int tnMarkethistory;
            public DateTime tdMarketdate;
            public string tcProductfilter;
            public string tcScripfilter;
            public int tnNonemailclientonly;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public object userState;
        }
    }
}
