namespace FenraTo.ReportDataProxy
{
    using Model;
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Windows;

    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {
        private sealed partial class ggu
        {
            public void avwj()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avwi.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getDailyTransactionDos(out state.p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ggu Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avwi.adsx != null)
                    {
                        this.Request.avwi.adsx(this.Request.avwi, new getDailyTransactionDosCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ggw
        {
            public MyServiceClient avwm;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public string OptionType;
            public object userState;

            public void avwn()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avwm.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getDosMargin(out state.p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ggw Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avwm.adsy != null)
                    {
                        this.Request.avwm.adsy(this.Request.avwm, new getDosMarginCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ggy
        {
            public MyServiceClient avwq;
            public DateTime ldStartDate;
            public DateTime ldEndDate;
            public string tcClientcode;
            public object userState;

            public void avwr()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avwq.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.GetChequeDishonourDet(ldStartDate, ldEndDate, tcClientcode);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ggy Request;
                public Exception _Exception;
                public clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avwq.adsz != null)
                    {
                        this.Request.avwq.adsz(this.Request.avwq, new GetChequeDishonourDetCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class gha
        {
            public MyServiceClient avwu;
            public DateTime ldStartDate;
            public DateTime ldEndDate;
            public string RunDateTime;
            public int tnNoofCopies;
            public string Telnofen;
            public string tcOutputFileName;
            public string FileName;
            public string paramuserState;
            public string OptionName;
            public object userState;

            public void avwv()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avwu.TwoTier)
                    {
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getChequeDishonourDosFile(ldStartDate, ldEndDate, RunDateTime, tnNoofCopies, Telnofen, tcOutputFileName, FileName, paramuserState, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.gha Request;
                public Exception _Exception;
                public clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avwu.adta != null)
                    {
                        this.Request.avwu.adta(this.Request.avwu, new getChequeDishonourDosFileCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghc
        {
            public MyServiceClient avwy;
            public DateTime ldStartDate;
            public DateTime ldEndDate;
            public string tcClientcode;
            public object userState;

            public void avwz()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avwy.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.GetVarMarginDetails(ldStartDate, ldEndDate, tcClientcode);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghc Request;
                public Exception _Exception;
                public clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avwy.adtb != null)
                    {
                        this.Request.avwy.adtb(this.Request.avwy, new GetVarMarginDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghe
        {
            public MyServiceClient avxc;
            public DateTime tdTransactiondate;
            public int tnIncludemarginaccount;
            public int tnReconciledbalanceonly;
            public int tnIncludebenmarginaccount;
            public DateTime tdMarketdate;
            public string tcClientfilter;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public string tcOutput;
            public DateTime tdSpanDate;
            public int tnRecomade;
            public int tnEntireClientDetails;
            public int tnSegmentactivation;
            public string tcOperation;
            public DateTime tdHoldingdate;
            public int tnIncludebentopoolstk;
            public DateTime tdBentopoolstartdate;
            public DateTime tdBentopoolenddate;
            public int tnFutureflag;
            public DateTime tdFuturedate;
            public int tnIgnoreeconfirm;
            public int tnAngleselection;
            public int tnExcludesebiexceptional;
            public int tnDaytodaypledge;
            public object userState;

            public void avxd()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.tcExportfile = string.Empty;
                state.tczipfile = null;
                try
                {
                    if (avxc.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getClientPledgeReport(out state.tcExportfile, out state.tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcOutput, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghe Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string tcExportfile;
                public clsZipFile tczipfile;

                public void RaiseCompleted()
                {
                    if (this.Request.avxc.adtc != null)
                    {
                        this.Request.avxc.adtc(this.Request.avxc, new getClientPledgeReportCompletedEventArgs(new object[] { this.mResult, this.tcExportfile, this.tczipfile }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghg
        {
            public MyServiceClient avxg;
            public DateTime tdTransactiondate;
            public int tnIncludemarginaccount;
            public int tnReconciledbalanceonly;
            public int tnIncludebenmarginaccount;
            public DateTime tdMarketdate;
            public string tcClientfilter;
            public string tcStartclientcode;
            public string tcEndclientcode;
            public string tcStartclientname;
            public string tcEndclientname;
            public int tnNoofCopies;
            public string tcOutput;
            public string tcOutputFile;
            public DateTime tdSpanDate;
            public int tnRecomade;
            public int tnEntireClientDetails;
            public int tnSegmentactivation;
            public string tcOperation;
            public DateTime tdHoldingdate;
            public int tnIncludebentopoolstk;
            public DateTime tdBentopoolstartdate;
            public DateTime tdBentopoolenddate;
            public int tnFutureflag;
            public DateTime tdFuturedate;
            public int tnIgnoreeconfirm;
            public int tnAngleselection;
            public int tnExcludesebiexceptional;
            public int tnDaytodaypledge;
            public object userState;

            public void avxh()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.tcExportfile = string.Empty;
                state.tczipfile = null;
                try
                {
                    if (avxg.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getClientPledgeDosFile(out state.tcExportfile, out state.tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tnNoofCopies, tcOutput, tcOutputFile, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghg Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string tcExportfile;
                public clsZipFile tczipfile;

                public void RaiseCompleted()
                {
                    if (this.Request.avxg.adtd != null)
                    {
                        this.Request.avxg.adtd(this.Request.avxg, new getClientPledgeDosFileCompletedEventArgs(new object[] { this.mResult, this.tcExportfile, this.tczipfile }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghi
        {
            public MyServiceClient avxk;
            public string tcFilename;
            public DateTime tdPoadate;
            public string tcDpid;
            public string tcTransfercritieria;
            public DateTime tdExecutiondate;
            public string CheqSeries;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public object userState;

            public void avxl()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avxk.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getDospoatomarketinstruction(out state.p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghi Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avxk.adte != null)
                    {
                        this.Request.avxk.adte(this.Request.avxk, new getDospoatomarketinstructionCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghk
        {
            public MyServiceClient avxo;
            public string tcdwFilename;
            public DateTime tdPoadate;
            public string tcDpid;
            public string tcDepository;
            public DateTime tdExecutiondate;
            public string tcBendpcode;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public int tnExtraLine;
            public object userState;

            public void avxp()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avxo.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getDospoatobeninstruction(out state.p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghk Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avxo.adtf != null)
                    {
                        this.Request.avxo.adtf(this.Request.avxo, new getDospoatobeninstructionCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghm
        {
            public MyServiceClient avxs;
            public modSMSDetailReportparam vmodSMSDetailReportparam;
            public object userState;

            public void avxt()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avxs.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.SMSDetailsReport(out state.p_OutputType, vmodSMSDetailReportparam);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghm Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avxs.adtg != null)
                    {
                        this.Request.avxs.adtg(this.Request.avxs, new SMSDetailsReportCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class gho
        {
            public MyServiceClient avxw;
            public ClientBrokerageSlabDetailParamSC mClientBrokerageParam;
            public object userState;

            public void avxx()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avxw.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getclientbrokslabdtl(mClientBrokerageParam);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.gho Request;
                public Exception _Exception;
                public clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avxw.adth != null)
                    {
                        this.Request.avxw.adth(this.Request.avxw, new getclientbrokslabdtlCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghq
        {
            public MyServiceClient avya;
            public DelSharesDematCriteria objDelSharesDematCriteria;
            public object userState;

            public void avyb()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avya.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.GetDelSharesDematName(objDelSharesDematCriteria);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghq Request;
                public Exception _Exception;
                public string mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avya.adti != null)
                    {
                        this.Request.avya.adti(this.Request.avya, new GetDelSharesDematNameCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghs
        {
            public MyServiceClient avye;
            public DelSharesDematCriteria objDelSharesDematCriteria;
            public object userState;

            public void avyf()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                try
                {
                    if (avye.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.ExportDelSharesRpt(objDelSharesDematCriteria);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghs Request;
                public Exception _Exception;
                public string mResult;

                public void RaiseCompleted()
                {
                    if (this.Request.avye.adtj != null)
                    {
                        this.Request.avye.adtj(this.Request.avye, new ExportDelSharesRptCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghu
        {
            public MyServiceClient avyi;
            public ModTurnoverSC _Turnover;
            public string tcfilename;
            public int tncopies;
            public int tnFileType;
            public string OptionTyp;
            public object userState;

            public void avyj()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avyi.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getDosClientTurnplusbrok(out state.p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghu Request;
                public Exception _Exception;
                public List<clsZipFile> mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avyi.adtk != null)
                    {
                        this.Request.avyi.adtk(this.Request.avyi, new getDosClientTurnplusbrokCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed class ghw
        {
            public MyServiceClient avym;
            public int tnEntireexchange;
            public string tcExchangecode;
            public int tnEntirebooktype;
            public string tcBooktypecode;
            public int tnStartsettlement;
            public int tnEndsettlement;
            public DateTime tdStartdate;
            public DateTime tdEnddate;
            public DateTime tdPrevstartdate;
            public DateTime tdPrevenddate;
            public int tnIgnorefirmnumber;
            public int tnAngleselection;
            public int tnDatasessionid;
            public string tcDbfalias;
            public string tcMainstring;
            public string tcSubstring;
            public string tcSaudatype;
            public string tcMethodofdisplay;
            public int tnDeductSubbrokerage;
            public int tnPreviousyear;
            public string tcFirmFilter;
            public int tnFileType;
            public int tncopies;
            public string tcfilename;
            public int OrderBy;
            public object userState;

            public void avyn()
            {
                MyServiceClient client;
                CompletionState state = new CompletionState();
                state.Request = this;
                state._Exception = null;
                state.mResult = null;
                state.p_OutputType = string.Empty;
                try
                {
                    if (avym.TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        state.mResult = client.getdosbrokdatecompare(out state.p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
                    }
                }
                catch (Exception ex)
                {
                    state._Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted));
            }

            private sealed class CompletionState
            {
                public MyServiceClient.ghw Request;
                public Exception _Exception;
                public clsZipFile mResult;
                public string p_OutputType;

                public void RaiseCompleted()
                {
                    if (this.Request.avym.adtl != null)
                    {
                        this.Request.avym.adtl(this.Request.avym, new getdosbrokdatecompareCompletedEventArgs(new object[] { this.mResult, this.p_OutputType }, this._Exception, false, (object) this.Request.userState));
                    }
                }
            }
        }

        private sealed partial class ghy
        {
            public MyServiceClient avyq;
            public RunningBalanceCriteria objRunningBalanceCriteria;
            public object userState;
        }
    }
}
