namespace FenraTo.SystemSupportProxy {
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSendEmail>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modDirectPayoutparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modDirectPayoutparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ReportDetailsEmailSend>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ReportDetailsEmailSend))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SendEmailClientDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SendEmailClientDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSendEmail))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SystemSupport.modCreateNewFinancialYear>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SystemSupport.modCreateNewFinancialYear))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BankRecoImportSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BankRecoImportSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModImportPcMargin>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModImportPcMargin))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModOperatorWiseProfileSetting>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModOperatorWiseProfileSetting))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetFirmMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ExchSpanMarginSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ExchSpanMarginSC))]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    public class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        public BindableBase() {
        }

        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSendEmail>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modDirectPayoutparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modDirectPayoutparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ReportDetailsEmailSend>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ReportDetailsEmailSend))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SendEmailClientDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SendEmailClientDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSendEmail))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SystemSupport.modCreateNewFinancialYear>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SystemSupport.modCreateNewFinancialYear))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BankRecoImportSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BankRecoImportSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModImportPcMargin>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModImportPcMargin))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModOperatorWiseProfileSetting>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModOperatorWiseProfileSetting))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetFirmMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ExchSpanMarginSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ExchSpanMarginSC))]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    public class ViewModelBase : BindableBase {
        
        public ViewModelBase() {
        }
    }
}
