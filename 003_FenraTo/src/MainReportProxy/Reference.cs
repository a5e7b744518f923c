#pragma warning disable 1591

namespace FenraTo.MainReportProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCurForthDosFileCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCurForthDosFileCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientBillListCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientBillListCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetClientBillCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<global::Model.GetSebiRegJurisdiction> listSebiRegno {
            get {
                return ((global::System.Collections.Generic.List<global::Model.GetSebiRegJurisdiction>)(this.results[1]));
            }
        }
        
        public string XmlFilename {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public GetClientBillCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientBillDosPrintCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientBillDosPrintCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFinanceBillDosFileCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFinanceBillDosFileCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetDataMarginexcircallPDFCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::System.Collections.Generic.List<string> Result {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        
        public GetDataMarginexcircallPDFCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MarginexcircallCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> vXmlFileName {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public global::Model.clsZipFile ClientDet {
            get {
                return ((global::Model.clsZipFile)(this.results[2]));
            }
        }
        
        public string loCompanyDetails {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public MarginexcircallCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MargincsvexportCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcCsvfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public MargincsvexportCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MarginClientListCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public MarginClientListCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MarginclientdigitallistCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public MarginclientdigitallistCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class MarginStatusDeclarationDetCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string DownLoadLocation {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public MarginStatusDeclarationDetCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSelectionDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string lcDrColorIndicator {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string lcCrColorIndicator {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public getSelectionDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSelctDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getSelctDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSelectionDetailsForPrintCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getSelectionDetailsForPrintCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getAccountsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getAccountsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getAccountsAccCriteriaCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getAccountsAccCriteriaCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFinanceGridCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFinanceGridCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFinancialStatementGridCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFinancialStatementGridCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientSubInfoCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientSubInfoCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFirmNumbersAccCodeCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFirmNumbersAccCodeCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFinalSumAccCriteriaCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFinalSumAccCriteriaCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFirmWithoutCurrentCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFirmWithoutCurrentCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientlisttableCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientlisttableCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientListDOSCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientListDOSCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDOSFinConfirmCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDOSFinConfirmCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getOpeningBalanceCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOpeningBalanceCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetFinancialReportNameCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public GetFinancialReportNameCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getConfirmStatementDosFileCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getConfirmStatementDosFileCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetConfirmReportNameCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public GetConfirmReportNameCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getoleBilldisplayCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public double BillZoomTotalDr {
            get {
                return ((double)(this.results[1]));
            }
        }
        
        public double BillZoomTotalCr {
            get {
                return ((double)(this.results[2]));
            }
        }
        
        public string BillZoomTotalNet {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string BookTypeName {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        public System.DateTime SettlementDate {
            get {
                return ((System.DateTime)(this.results[5]));
            }
        }
        
        public getoleBilldisplayCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ClientListDetCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ClientListDetCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DPIDMasterDetCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public DPIDMasterDetCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class BranchMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public BranchMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class StockRegLoadDataCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public StockRegLoadDataCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class SetPOATransitCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public bool POAinTransitValue {
            get {
                return ((bool)(this.results[1]));
            }
        }
        
        public SetPOATransitCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class BasketCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public BasketCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosBasketCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosBasketCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getTransactionDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getTransactionDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSaudaregisterRefreshCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getSaudaregisterRefreshCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDematregisterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDematregisterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosDematregisterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosDematregisterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosSaudaregisterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosSaudaregisterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDailyTransactionDosCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDailyTransactionDosCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class LDSave_DematPenToInProcCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public LDSave_DematPenToInProcCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankStatDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashBankStatDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankStatRefreshCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashBankStatRefreshCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosCBankStatementCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosCBankStatementCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBankRecoClientCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBankRecoClientCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBankrecoCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBankrecoCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosBankrecoCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosBankrecoCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankRegiCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashBankRegiCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getcashbankdetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getcashbankdetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getcashbankDosCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getcashbankDosCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class UpdateProcessGridCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string LcFileNamePath {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public UpdateProcessGridCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosBankrecoSummaryCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosBankrecoSummaryCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBankrecoSummaryDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string cFileName1 {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string cFilefinalsegregationalloc {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public getBankrecoSummaryDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankLOGRegiDeatilsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashBankLOGRegiDeatilsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashCankLOGregRefreshCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashCankLOGregRefreshCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class UpdateProcessCashbankLogCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string LcFileNamePath {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public UpdateProcessCashbankLogCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankLOGReportCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getCashBankLOGReportCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getJournalRegisterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public getJournalRegisterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getJVSeriesCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getJVSeriesCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getJournalvoucherRefreshCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getJournalvoucherRefreshCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosReportJournalvoucherCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosReportJournalvoucherCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashBankChkrMakerDeatilsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashBankChkrMakerDeatilsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCashbankcheckermakerRefreshCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCashbankcheckermakerRefreshCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDosCashbankcheckermakerCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getDosCashbankcheckermakerCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ImportDPCDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public global::Model.clsZipFile BadFile {
            get {
                return ((global::Model.clsZipFile)(this.results[1]));
            }
        }
        
        public ImportDPCDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ClientWiseDPCDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string cFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string CsvFileName {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public ClientWiseDPCDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientListCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public global::Model.clsZipFile Result {
            get {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientListCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}

#pragma warning restore 1591
