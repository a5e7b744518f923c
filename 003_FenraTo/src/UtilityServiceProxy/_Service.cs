namespace FenraTo.UtilityServiceProxy {
    using System.Runtime.Serialization;
    using System;
    using System.Diagnostics;
    using System.Runtime.Serialization;
    using System.ComponentModel;

    [DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "BindableBase", Namespace = "http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [SerializableAttribute()]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ClientDealerMappingParamSC>))]
    [KnownTypeAttribute(typeof(ViewModelBase))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ContractFileGenerationSc>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ContractFileGenerationSc))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.PrePrintedCommonContractNCDEXSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.PrePrintedCommonContractNCDEXSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.PrePrintedCommonContractMCXSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.PrePrintedCommonContractMCXSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ClientDealerMappingParamSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ExchSpanMarginSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ExchSpanMarginSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.getSettlementMaster))]
    public class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        [NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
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
    [DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [SerializableAttribute()]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ContractFileGenerationSc>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ContractFileGenerationSc))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.PrePrintedCommonContractNCDEXSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.PrePrintedCommonContractNCDEXSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.PrePrintedCommonContractMCXSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.PrePrintedCommonContractMCXSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ClientDealerMappingParamSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ClientDealerMappingParamSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ModelBase<global::FenraTo.Model.ExchSpanMarginSC>))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.ExchSpanMarginSC))]
    [KnownTypeAttribute(typeof(global::FenraTo.Model.getSettlementMaster))]
    public class ViewModelBase : BindableBase {
    }
}
