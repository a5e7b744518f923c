using System;
using System.Collections.Generic;
using System.Xml.Schema;
using System.Xml.XPath;
using System.Windows;
using System.Data.Common;
using System.Threading;
using System.Diagnostics;
using System.Windows.Threading;
using System.Security;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.Xml.Serialization;
using FenraTo.MainReportProxy;
using LD.Hub.Controller.EntityModel;
using Model;
using COMMON;
using LD.Hub.Model;
using LD.Classes;
using System.ServiceModel.Description;
using LD.Hub.ModelBase;

namespace FenraTo.MainReportProxy
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        #region jvforReversalfin

        public event jvforReversalfinCompletedEventHandler jvforReversalfinCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.jvforReversalfinResponse> FenraTo.MainReportProxy.MainReportsService.jvforReversalfinAsync(FenraTo.MainReportProxy.jvforReversalfinRequest request)
        {
            return base.Channel.jvforReversalfinAsync(request);
        }

        public void jvforReversalfinAsync(string tcXmlfile, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, int tnSebimtfproduct, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                string tcOutputfile = string.Empty;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllContractRegister(CurrentUserObj).getJvdetaforreversalfin(tcXmlfile, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, tnSebimtfproduct, out tcOutputfile);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.jvforReversalfin(out tcOutputfile, tcXmlfile, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, tnSebimtfproduct);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.jvforReversalfinCompleted != null)
                                {
                                    this.jvforReversalfinCompleted(this, new jvforReversalfinCompletedEventArgs(new object[] {
                                                mResult, tcOutputfile}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region createjvformat

        public event createjvformatCompletedEventHandler createjvformatCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.createjvformatResponse> FenraTo.MainReportProxy.MainReportsService.createjvformatAsync(FenraTo.MainReportProxy.createjvformatRequest request)
        {
            return base.Channel.createjvformatAsync(request);
        }

        public void createjvformatAsync(System.Collections.Generic.List<Model.ScReciptImport> mList2, string tcxmlfilename, string tcFilepath, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, double tnAmmount, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPrintingcharges(CurrentUserObj).createjvformat(mList2, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tnAmmount);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.createjvformat(mList2, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tnAmmount);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.createjvformatCompleted != null)
                                {
                                    this.createjvformatCompleted(this, new createjvformatCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getPoaInstructions

        public event getPoaInstructionsCompletedEventHandler getPoaInstructionsCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPoaInstructionsResponse> FenraTo.MainReportProxy.MainReportsService.getPoaInstructionsAsync
                   (FenraTo.MainReportProxy.getPoaInstructionsRequest request)
        {
            return base.Channel.getPoaInstructionsAsync(request);
        }

        public void getPoaInstructionsAsync(string tcXmlfile, string tcFilepath, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, string tcDebitac, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                string tcOutputfile = string.Empty;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile vDatFile = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPrintingcharges(CurrentUserObj).getPoaInstructions(tcXmlfile, tcFilepath, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, out tcOutputfile, out vDatFile);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.getPoaInstructions(tcXmlfile, tcFilepath, tdTransactiondate, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcDebitac, out tcOutputfile, out vDatFile);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getPoaInstructionsCompleted != null)
                                {
                                    this.getPoaInstructionsCompleted(this, new getPoaInstructionsCompletedEventArgs(new object[] {
                                                mResult, tcOutputfile, vDatFile}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region SaveSebiMTFshortfall

        public event SaveSebiMTFshortfallCompletedEventHandler SaveSebiMTFshortfallCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.SaveSebiMTFshortfallResponse> FenraTo.MainReportProxy.MainReportsService.SaveSebiMTFshortfallAsync
                   (FenraTo.MainReportProxy.SaveSebiMTFshortfallRequest request)
        {
            return base.Channel.SaveSebiMTFshortfallAsync(request);
        }

        public void SaveSebiMTFshortfallAsync(string tcXmlfile, System.DateTime dtTrandate)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                string mResult = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllContractRegister(CurrentUserObj).SaveSebiMTFshortfall(tcXmlfile, dtTrandate);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.SaveSebiMTFshortfall(tcXmlfile, dtTrandate);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.SaveSebiMTFshortfallCompleted != null)
                                {
                                    this.SaveSebiMTFshortfallCompleted(this, new SaveSebiMTFshortfallCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getSYDALIASuperSaver

        public event getSYDALIASuperSaverCompletedEventHandler getSYDALIASuperSaverCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getSYDALIASuperSaverResponse> FenraTo.MainReportProxy.MainReportsService.getSYDALIASuperSaverAsync
                   (FenraTo.MainReportProxy.getSYDALIASuperSaverRequest request)
        {
            return base.Channel.getSYDALIASuperSaverAsync(request);
        }

        public void getSYDALIASuperSaverAsync(int tnSelection, System.DateTime tdStartdt, System.DateTime tdEnddt, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                string XMLFileName = "";
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllFinanceScreen(CurrentUserObj).getSYDALIASuperSaver(tnSelection, tdStartdt, tdEnddt, out XMLFileName);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.getSYDALIASuperSaver(out XMLFileName, tnSelection, tdStartdt, tdEnddt);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getSYDALIASuperSaverCompleted != null)
                                {
                                    this.getSYDALIASuperSaverCompleted(this, new getSYDALIASuperSaverCompletedEventArgs(new object[] {
                                                mResult, XMLFileName}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getPrintingChargesMaster

        public event getPrintingChargesMasterCompletedEventHandler getPrintingChargesMasterCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPrintingChargesMasterResponse> FenraTo.MainReportProxy.MainReportsService.getPrintingChargesMasterAsync
                   (FenraTo.MainReportProxy.getPrintingChargesMasterRequest request)
        {
            return base.Channel.getPrintingChargesMasterAsync(request);
        }

        public void getPrintingChargesMasterAsync(object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int Lastchq = 0;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllImportMarginStatement(CurrentUserObj).getPrintingChargesMaster(out Lastchq);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.getPrintingChargesMaster(out Lastchq);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getPrintingChargesMasterCompleted != null)
                                {
                                    this.getPrintingChargesMasterCompleted(this, new getPrintingChargesMasterCompletedEventArgs(new object[] {
                                                mResult,Lastchq}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region InsertPrintingCharges

        public event InsertPrintingChargesCompletedEventHandler InsertPrintingChargesCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.InsertPrintingChargesResponse> FenraTo.MainReportProxy.MainReportsService.InsertPrintingChargesAsync
                   (FenraTo.MainReportProxy.InsertPrintingChargesRequest request)
        {
            return base.Channel.InsertPrintingChargesAsync(request);
        }

        public void InsertPrintingChargesAsync(string tcClientCode, string tcReportCode, System.DateTime tdDateofPrint, int tnNoofCopies, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllImportMarginStatement(CurrentUserObj).InsertPrintingCharges(tcClientCode, tcReportCode, tdDateofPrint, tnNoofCopies);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.InsertPrintingCharges(tcClientCode, tcReportCode, tdDateofPrint, tnNoofCopies);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.InsertPrintingChargesCompleted != null)
                                {
                                    this.InsertPrintingChargesCompleted(this, new InsertPrintingChargesCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region updateprintingchqdet

        public event updateprintingchqdetCompletedEventHandler updateprintingchqdetCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.updateprintingchqdetResponse> FenraTo.MainReportProxy.MainReportsService.updateprintingchqdetAsync
                   (FenraTo.MainReportProxy.updateprintingchqdetRequest request)
        {
            return base.Channel.updateprintingchqdetAsync(request);
        }

        public void updateprintingchqdetAsync(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcExchcode, string tcBooktype, string tcCgstchargecode, string tcSgstchargecode, string tcIgstchargecode, string tcUgstchargecode, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPrintingcharges(CurrentUserObj).updateprintingchrg(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcExchcode, tcBooktype, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.updateprintingchqdet(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcExchcode, tcBooktype, tcCgstchargecode, tcSgstchargecode, tcIgstchargecode, tcUgstchargecode);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.updateprintingchqdetCompleted != null)
                                {
                                    this.updateprintingchqdetCompleted(this, new updateprintingchqdetCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getSubFinClientlisttable

        public event getSubFinClientlisttableCompletedEventHandler getSubFinClientlisttableCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getSubFinClientlisttableResponse> FenraTo.MainReportProxy.MainReportsService.getSubFinClientlisttableAsync
                   (FenraTo.MainReportProxy.getSubFinClientlisttableRequest request)
        {
            return base.Channel.getSubFinClientlisttableAsync(request);
        }

        public void getSubFinClientlisttableAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcClientCode, string tcClientcodefilter, List<Model.getSubFinClientlisttable> lstCliImp, string PreFinancialYear, string tcProductfilter, int tnVirtualLedger, int tnPrintonlybounced, int tnPrintonlyFailures, System.DateTime tdTransactiondate, int tnIgnoreeconfirm, string lcDownloadDir, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                string p_OutputType = "";
                string p_SEBINo = "";
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllFinanceScreen(CurrentUserObj).getSubFinClientlisttable(tdStartDate, tdEndDate, tcClientCode, tcClientcodefilter, lstCliImp, PreFinancialYear, tcProductfilter, tnVirtualLedger, out p_OutputType, out p_SEBINo, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.getSubFinClientlisttable(out p_OutputType, out p_SEBINo, tdStartDate, tdEndDate, tcClientCode, tcClientcodefilter, lstCliImp, PreFinancialYear, tcProductfilter, tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getSubFinClientlisttableCompleted != null)
                                {
                                    this.getSubFinClientlisttableCompleted(this, new getSubFinClientlisttableCompletedEventArgs(new object[] {
                                                mResult,p_OutputType,p_SEBINo}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region ExportExcBankAccBal

        public event ExportExcBankAccBalCompletedEventHandler ExportExcBankAccBalCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.ExportExcBankAccBalResponse> FenraTo.MainReportProxy.MainReportsService.ExportExcBankAccBalAsync
                   (FenraTo.MainReportProxy.ExportExcBankAccBalRequest request)
        {
            return base.Channel.ExportExcBankAccBalAsync(request);
        }

        public void ExportExcBankAccBalAsync(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile excdownload = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBankRecoSummary(CurrentUserObj).ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out excdownload);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out excdownload);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.ExportExcBankAccBalCompleted != null)
                                {
                                    this.ExportExcBankAccBalCompleted(this, new ExportExcBankAccBalCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region GetRolesDetails

        public event GetRolesDetailsCompletedEventHandler GetRolesDetailsCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetRolesDetailsResponse> FenraTo.MainReportProxy.MainReportsService.GetRolesDetailsAsync
                   (FenraTo.MainReportProxy.GetRolesDetailsRequest request)
        {
            return base.Channel.GetRolesDetailsAsync(request);
        }

        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                System.Collections.Generic.List<string> mResult = new List<string>();
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllLDClassLibrary(CurrentUserObj).GetRolesDetails(AddRole, EditRole, DeleteRole);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.GetRolesDetails(AddRole, EditRole, DeleteRole);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.GetRolesDetailsCompleted != null)
                                {
                                    this.GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region GetExchangeDetails

        public event GetExchangeDetailsCompletedEventHandler GetExchangeDetailsCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetExchangeDetailsResponse> FenraTo.MainReportProxy.MainReportsService.GetExchangeDetailsAsync
                   (FenraTo.MainReportProxy.GetExchangeDetailsRequest request)
        {
            return base.Channel.GetExchangeDetailsAsync(request);
        }

        public void GetExchangeDetailsAsync(object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPrintingcharges(CurrentUserObj).GetExchangeDetails();
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.GetExchangeDetails();
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.GetExchangeDetailsCompleted != null)
                                {
                                    this.GetExchangeDetailsCompleted(this, new GetExchangeDetailsCompletedEventArgs(new object[] {
                                                mResult }, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region Bloombergcode

        public event BloombergcodeCompletedEventHandler BloombergcodeCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.BloombergcodeResponse> FenraTo.MainReportProxy.MainReportsService.BloombergcodeAsync
                   (FenraTo.MainReportProxy.BloombergcodeRequest request)
        {
            return base.Channel.BloombergcodeAsync(request);
        }

        public void BloombergcodeAsync(object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllImportMarginStatement(CurrentUserObj).Bloombergcode();
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.Bloombergcode();
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.BloombergcodeCompleted != null)
                                {
                                    this.BloombergcodeCompleted(this, new BloombergcodeCompletedEventArgs(new object[] {
                                                mResult }, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region GetVoucherSignature

        public event GetVoucherSignatureCompletedEventHandler GetVoucherSignatureCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetVoucherSignatureResponse> FenraTo.MainReportProxy.MainReportsService.GetVoucherSignatureAsync
                   (FenraTo.MainReportProxy.GetVoucherSignatureRequest request)
        {
            return base.Channel.GetVoucherSignatureAsync(request);
        }

        public void GetVoucherSignatureAsync(string vVoucherNO, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                byte[] mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllJournalRegister(CurrentUserObj).GetVoucherSignature(vVoucherNO);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.GetVoucherSignature(vVoucherNO);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.GetVoucherSignatureCompleted != null)
                                {
                                    this.GetVoucherSignatureCompleted(this, new GetVoucherSignatureCompletedEventArgs(new object[] {
                                                mResult }, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region cashplusfonetoutstandingposition

        public event cashplusfonetoutstandingpositionCompletedEventHandler cashplusfonetoutstandingpositionCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.cashplusfonetoutstandingpositionResponse> FenraTo.MainReportProxy.MainReportsService.cashplusfonetoutstandingpositionAsync
                   (FenraTo.MainReportProxy.cashplusfonetoutstandingpositionRequest request)
        {
            return base.Channel.cashplusfonetoutstandingpositionAsync(request);
        }

        public void cashplusfonetoutstandingpositionAsync(Model.ModNetPosParam _param, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllTransactionBook(CurrentUserObj).cashplusfonetoutstandingposition(_param);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.cashplusfonetoutstandingposition(_param);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.cashplusfonetoutstandingpositionCompleted != null)
                                {
                                    this.cashplusfonetoutstandingpositionCompleted(this, new cashplusfonetoutstandingpositionCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getPreFinancialYear

        public event getPreFinancialYearCompletedEventHandler getPreFinancialYearCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPreFinancialYearResponse> FenraTo.MainReportProxy.MainReportsService.getPreFinancialYearAsync
                   (FenraTo.MainReportProxy.getPreFinancialYearRequest request)
        {
            return base.Channel.getPreFinancialYearAsync(request);
        }

        public void getPreFinancialYearAsync(string tcOption, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBankRecoSummary(CurrentUserObj).getPreFinancialYear(tcOption);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.getPreFinancialYear(tcOption);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getPreFinancialYearCompleted != null)
                                {
                                    this.getPreFinancialYearCompleted(this, new getPreFinancialYearCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region getproduct

        public event getproductCompletedEventHandler getproductCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getproductResponse> FenraTo.MainReportProxy.MainReportsService.getproductAsync
                   (FenraTo.MainReportProxy.getproductRequest request)
        {
            return base.Channel.getproductAsync(request);
        }

        public void getproductAsync()
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    mResult = base.Channel.getproductAsync(new getproductRequest { }).Result.getproductResult;
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getproductCompleted != null)
                                {
                                    this.getproductCompleted(this, new getproductCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region SaveActiveflag

        public event SaveActiveflagCompletedEventHandler SaveActiveflagCompleted;

        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.SaveActiveflagResponse> FenraTo.MainReportProxy.MainReportsService.SaveActiveflagAsync(FenraTo.MainReportProxy.SaveActiveflagRequest request)
        {
            return base.Channel.SaveActiveflagAsync(request);
        }

        public void SaveActiveflagAsync(string lcFileName, object userState)
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.BLLDelChk(CurrentUserObj).SaveActiveflag(lcFileName);
                    }
                    else
                    {
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.SaveActiveflag(lcFileName);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.SaveActiveflagCompleted != null)
                                {
                                    this.SaveActiveflagCompleted(this, new SaveActiveflagCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
    }
}
