namespace FenraTo.SystemSupportProxy {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Diagnostics;
    using System.Collections.Generic;
    using System.ServiceModel;
    
    
    /// <summary>
    /// SystemSupportService
    ///</summary>
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<FenraTo.SystemSupportProxy.SystemSupportService>, FenraTo.SystemSupportProxy.SystemSupportService {
        private sealed partial class grw {
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.grw.GlobalPosMarginCalcResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.grw.GlobalPosMarginCalcResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                result.CsvFileName = string.Empty;
                result.mPOAStock = null;
                result.mCollateralII = null;
                result.mBentoClient = null;
                result.mCollateral = null;
                result.mDemat = null;
                result.vXmlFileName = string.Empty;
                try {
                    if (awsi.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.globalposmargincalc(out result.CsvFileName, out result.mPOAStock, out result.mCollateralII, out result.mBentoClient, out result.mCollateral, out result.mDemat, out result.vXmlFileName, tdMarketdate, tnDatasessionid, tcNsefocode, tcMcxcurcode, tcNsecurcode, tcBsefocode, tdIllstartdate, tdTransactiondate, tdFinancedate, tnSettlement, tcBackend, tnBenstocks, tnLasPoastock, tdPoadate, tdBentopooldate, tdBentopoolenddate, tcXmlmarginfile, tnEnablerules, tcFilepath, tnPoamovement, tcMcxfocode, tnEntireclients, tcBsecurcode, tnClearbalance, tnMasterstockposition, tnBentopoolactualcr, tdMtmfinancedate, tcMcxcomexchange, tcNcdexcomexchange, tcNmceexchange, tnApplybouncedebit, tdMargincrdate, tnIgnorespan, tnFamilymargincredit, tnPersonalpoastocks, tnExcludecashmargin, tdMargincr1date, tnNetMtmcredit, tnExcludeSebimtf, tcIcexexchangecode, tdTplus1date, tnApplyCommoditylogic, tcBsecomexchange, tcNsecomexchange, tnIgnorecusaaccount, tcBsecashexchange, tcNsecashexchange, tnPledgeinvocation, tdMtmplus2financedate, tnIncludet1credit, tdTranminus2date, tdTranminus1date, tdTranminus3date, tnFullEarlypayincredit, tnExcludefomargin, tnIgnoremarginbenefit);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GlobalPosMarginCalcResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.grw Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string CsvFileName;
                
                public Model.clsZipFile mPOAStock;
                
                public Model.clsZipFile mCollateralII;
                
                public Model.clsZipFile mBentoClient;
                
                public Model.clsZipFile mCollateral;
                
                public Model.clsZipFile mDemat;
                
                public string vXmlFileName;
                
                public GlobalPosMarginCalcResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.awsi.globalposmargincalcCompleted != null)) {
                        this.Owner.awsi.globalposmargincalcCompleted(this.Owner.awsi, new globalposmargincalcCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.CsvFileName,
                                        this.mPOAStock,
                                        this.mCollateralII,
                                        this.mBentoClient,
                                        this.mCollateral,
                                        this.mDemat,
                                        this.vXmlFileName}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class MarginExportCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string tcMtmrepxmlfile;
            
            public string tcNsefoxmlfile;
            
            public string tcNsecurxmlfile;
            
            public string tcMcxcurxmlfile;
            
            public string tcBsefxmlfile;
            
            public string tcMcxfoxmlfile;
            
            public string tcNsemarginfile;
            
            public string tcNsecurmarginfile;
            
            public string tcMcxcurmarginfile;
            
            public string tcBsefmarginfile;
            
            public string tcNseexchange;
            
            public string tcNsecurexchange;
            
            public string tcMcxcurexchange;
            
            public string tcBsefexchange;
            
            public System.DateTime tdTransactiondate;
            
            public string tcMcxcapexchange;
            
            public string tcMcxcapmarginfile;
            
            public int tnDatasessionid;
            
            public string tcFilepath;
            
            public string tcBackend;
            
            public string tcBsecurxmlfile;
            
            public string tcBsecurcode;
            
            public string tcBsecurmarginfile;
            
            public string tcMcxcomexchange;
            
            public string tcMcxcommarginfile;
            
            public string tcMcxcomxmlfile;
            
            public string tcNcdexexchange;
            
            public string tcNcdexmarginfile;
            
            public string tcNcdexxmlfile;
            
            public string tcNmceexchange;
            
            public string tcNmceexchangefile;
            
            public string tcNmcexmlfile;
            
            public string NcdxHeader;
            
            public string tcIcexexchange;
            
            public string tcIcexexchangefile;
            
            public string Icexheader;
            
            public string NmceHeader;
            
            public int tnEntireclients;
            
            public int tnSettlement;
            
            public int tnIncludecollformtm;
            
            public string tcNsecomexchange;
            
            public string tcNsecomexchangefile;
            
            public string tcBsecomexchange;
            
            public string tcBsecomexchangefile;
            
            public string tcNsecashexchange;
            
            public string tcNsecashexchangefile;
            
            public string tcBsecashexchange;
            
            public string tcBsecashexchangefile;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.MarginExportCall.MarginExportResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.MarginExportCall.MarginExportResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.marginexport(tcMtmrepxmlfile, tcNsefoxmlfile, tcNsecurxmlfile, tcMcxcurxmlfile, tcBsefxmlfile, tcMcxfoxmlfile, tcNsemarginfile, tcNsecurmarginfile, tcMcxcurmarginfile, tcBsefmarginfile, tcNseexchange, tcNsecurexchange, tcMcxcurexchange, tcBsefexchange, tdTransactiondate, tcMcxcapexchange, tcMcxcapmarginfile, tnDatasessionid, tcFilepath, tcBackend, tcBsecurxmlfile, tcBsecurcode, tcBsecurmarginfile, tcMcxcomexchange, tcMcxcommarginfile, tcMcxcomxmlfile, tcNcdexexchange, tcNcdexmarginfile, tcNcdexxmlfile, tcNmceexchange, tcNmceexchangefile, tcNmcexmlfile, NcdxHeader, tcIcexexchange, tcIcexexchangefile, Icexheader, NmceHeader, tnEntireclients, tnSettlement, tnIncludecollformtm, tcNsecomexchange, tcNsecomexchangefile, tcBsecomexchange, tcBsecomexchangefile, tcNsecashexchange, tcNsecashexchangefile, tcBsecashexchange, tcBsecashexchangefile);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class MarginExportResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.MarginExportCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public MarginExportResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.marginexportCompleted != null)) {
                        this.Owner.Client.marginexportCompleted(this.Owner.Client, new marginexportCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetExchangeDetailsCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public System.DateTime ldTranDate;
            
            public string OptionName;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetExchangeDetailsCall.GetExchangeDetailsResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetExchangeDetailsCall.GetExchangeDetailsResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.GetExchangeDetails(ldTranDate, OptionName);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetExchangeDetailsResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetExchangeDetailsCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetExchangeDetailsResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.GetExchangeDetailsCompleted != null)) {
                        this.Owner.Client.GetExchangeDetailsCompleted(this.Owner.Client, new GetExchangeDetailsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetBenuploadCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string tcXmlfile;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenuploadCall.GetBenuploadResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenuploadCall.GetBenuploadResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.GetBenupload(tcXmlfile);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetBenuploadResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenuploadCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetBenuploadResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.GetBenuploadCompleted != null)) {
                        this.Owner.Client.GetBenuploadCompleted(this.Owner.Client, new GetBenuploadCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetBenDPlistCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenDPlistCall.GetBenDPlistResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenDPlistCall.GetBenDPlistResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.GetBenDPlist();
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetBenDPlistResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetBenDPlistCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetBenDPlistResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.GetBenDPlistCompleted != null)) {
                        this.Owner.Client.GetBenDPlistCompleted(this.Owner.Client, new GetBenDPlistCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class ExecubentoclientCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string tcXmlfile;
            
            public System.Collections.Generic.List<Model.BenExchlist> _listExch;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExecubentoclientCall.ExecubentoclientResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExecubentoclientCall.ExecubentoclientResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.Execubentoclient(tcXmlfile, _listExch);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class ExecubentoclientResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExecubentoclientCall Owner;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public ExecubentoclientResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.ExecubentoclientCompleted != null)) {
                        this.Owner.Client.ExecubentoclientCompleted(this.Owner.Client, new ExecubentoclientCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class SaveInvalidBenfecRecCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public System.Collections.Generic.List<Model.Beneficiaryupload> objlstbenup;
            
            public string lcOption;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.SaveInvalidBenfecRecCall.SaveInvalidBenfecRecResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.SaveInvalidBenfecRecCall.SaveInvalidBenfecRecResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.SaveInvalidBenfecRec(objlstbenup, lcOption);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class SaveInvalidBenfecRecResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.SaveInvalidBenfecRecCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public SaveInvalidBenfecRecResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.SaveInvalidBenfecRecCompleted != null)) {
                        this.Owner.Client.SaveInvalidBenfecRecCompleted(this.Owner.Client, new SaveInvalidBenfecRecCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class CheckClientCodeCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string tcClientcode;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.CheckClientCodeCall.CheckClientCodeResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.CheckClientCodeCall.CheckClientCodeResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.CheckClientCode(tcClientcode);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class CheckClientCodeResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.CheckClientCodeCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public CheckClientCodeResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.CheckClientCodeCompleted != null)) {
                        this.Owner.Client.CheckClientCodeCompleted(this.Owner.Client, new CheckClientCodeCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetCompDetailsCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetCompDetailsCall.GetCompDetailsResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetCompDetailsCall.GetCompDetailsResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.GetCompDetails();
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetCompDetailsResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetCompDetailsCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetCompDetailsResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.GetCompDetailsCompleted != null)) {
                        this.Owner.Client.GetCompDetailsCompleted(this.Owner.Client, new GetCompDetailsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetUserDetailsCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string lcRole;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetUserDetailsCall.GetUserDetailsResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetUserDetailsCall.GetUserDetailsResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.getUserDetails(lcRole);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetUserDetailsResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetUserDetailsCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetUserDetailsResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.getUserDetailsCompleted != null)) {
                        this.Owner.Client.getUserDetailsCompleted(this.Owner.Client, new getUserDetailsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetRoleGridDetailsCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string lcRole;
            
            public string OpType;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetRoleGridDetailsCall.GetRoleGridDetailsResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetRoleGridDetailsCall.GetRoleGridDetailsResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.getRoleGridDetails(lcRole, OpType);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetRoleGridDetailsResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetRoleGridDetailsCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public GetRoleGridDetailsResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.getRoleGridDetailsCompleted != null)) {
                        this.Owner.Client.getRoleGridDetailsCompleted(this.Owner.Client, new getRoleGridDetailsCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class ExProcMenuLvlSecCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public byte[] RoleList;
            
            public string UserAction;
            
            public string lcUsername;
            
            public string lcPassword;
            
            public string lcConfPassword;
            
            public string lcProfile;
            
            public string icpasswordexpire;
            
            public string iclocked;
            
            public string icadmin;
            
            public string lcResetPass;
            
            public string lcMobile;
            
            public string lcEmailId;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExProcMenuLvlSecCall.ExProcMenuLvlSecResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExProcMenuLvlSecCall.ExProcMenuLvlSecResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.ExProcMenuLvlSec(RoleList, UserAction, lcUsername, lcPassword, lcConfPassword, lcProfile, icpasswordexpire, iclocked, icadmin, lcResetPass, lcMobile, lcEmailId);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class ExProcMenuLvlSecResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.ExProcMenuLvlSecCall Owner;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public ExProcMenuLvlSecResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.ExProcMenuLvlSecCompleted != null)) {
                        this.Owner.Client.ExProcMenuLvlSecCompleted(this.Owner.Client, new ExProcMenuLvlSecCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class UpdateInsertMenusCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string UserMenu;
            
            public string lcoperatorName;
            
            public string lcFirm;
            
            public string OptionType;
            
            public string tcoptionname;
            
            public int allowclient;
            
            public int allowusr2save;
            
            public int regloginno;
            
            public string regedno;
            
            public string deviceinfo;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.UpdateInsertMenusCall.UpdateInsertMenusResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.UpdateInsertMenusCall.UpdateInsertMenusResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.UpdateInsertMenus(UserMenu, lcoperatorName, lcFirm, OptionType, tcoptionname, allowclient, allowusr2save, regloginno, regedno, deviceinfo);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class UpdateInsertMenusResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.UpdateInsertMenusCall Owner;
                
                public System.Exception _Exception;
                
                public string mResult;
                
                public UpdateInsertMenusResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.UpdateInsertMenusCompleted != null)) {
                        this.Owner.Client.UpdateInsertMenusCompleted(this.Owner.Client, new UpdateInsertMenusCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class GetDPIDdetailsCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public string lcOptionName;
            
            public object userState;
            
            public void Run() {
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetDPIDdetailsCall.GetDPIDdetailsResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetDPIDdetailsCall.GetDPIDdetailsResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                result.FilePath = string.Empty;
                result.FilePathMargPledge = string.Empty;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.getDPIDdetails(out result.FilePath, out result.FilePathMargPledge, lcOptionName);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class GetDPIDdetailsResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.GetDPIDdetailsCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public string FilePath;
                
                public string FilePathMargPledge;
                
                public GetDPIDdetailsResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.getDPIDdetailsCompleted != null)) {
                        this.Owner.Client.getDPIDdetailsCompleted(this.Owner.Client, new getDPIDdetailsCompletedEventArgs(new object[] {
                                        this.mResult,
                                        this.FilePath,
                                        this.FilePathMargPledge}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed class PoaBenimpoCall {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient Client;
            
            public System.DateTime tdValuedate;
            
            public string tcDepository;
            
            public string tcFilename;
            
            public string tcPoacode;
            
            public string strOptionName;
            
            public string strPOAFileType;
            
            public int inignoreholidays;
            
            public int innsdledpm;
            
            public string lccmainfilename;
            
            public int lnPersonalFee;
            
            public string cMarginFileName;
            
            public string tcMailMarginFileName;
            
            public int inintraday;
            
            public int nIgnoreinactive;
            
            public int inindp37file;
            
            public int nIgnorenonpoa;
            
            public int inIncludesaturday;
            
            public int SpeedECSV;
            
            public int SHCILNSDLPledge;
            
            public object userState;
            
            public void Run() {
                string output;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient client;
                FenraTo.SystemSupportProxy.SystemSupportServiceClient.PoaBenimpoCall.PoaBenimpoResult result = new FenraTo.SystemSupportProxy.SystemSupportServiceClient.PoaBenimpoCall.PoaBenimpoResult();
                result.Owner = this;
                result._Exception = null;
                result.mResult = null;
                try {
                    if (Client.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else {
                        client = FenraTo.SystemSupportProxy.ServiceFactory.CreateSystemSupportClient();
                        result.mResult = client.PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SHCILNSDLPledge);
                    }
                }
                catch (System.Exception ex) {
                    result._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(result.RaiseCompleted));
            }
            
            internal sealed class PoaBenimpoResult {
                
                public FenraTo.SystemSupportProxy.SystemSupportServiceClient.PoaBenimpoCall Owner;
                
                public System.Exception _Exception;
                
                public Model.clsZipFile mResult;
                
                public PoaBenimpoResult() {
                }
                
                public void RaiseCompleted() {
                    if ((this.Owner.Client.PoaBenimpoCompleted != null)) {
                        this.Owner.Client.PoaBenimpoCompleted(this.Owner.Client, new PoaBenimpoCompletedEventArgs(new object[] {
                                        this.mResult}, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }
        
        private sealed partial class gta {
            
            public FenraTo.SystemSupportProxy.SystemSupportServiceClient awuq;
            
            public object userState;
        }
    }
}
