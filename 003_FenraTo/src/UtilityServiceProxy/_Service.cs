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
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ClientDealerMappingParamSC>))]
    [KnownTypeAttribute(typeof(ViewModelBase))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ContractFileGenerationSc>))]
    [KnownTypeAttribute(typeof(global::Model.ContractFileGenerationSc))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.PrePrintedCommonContractNCDEXSC>))]
    [KnownTypeAttribute(typeof(global::Model.PrePrintedCommonContractNCDEXSC))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.PrePrintedCommonContractMCXSC>))]
    [KnownTypeAttribute(typeof(global::Model.PrePrintedCommonContractMCXSC))]
    [KnownTypeAttribute(typeof(global::Model.ClientDealerMappingParamSC))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ExchSpanMarginSC>))]
    [KnownTypeAttribute(typeof(global::Model.ExchSpanMarginSC))]
    [KnownTypeAttribute(typeof(global::Model.getSettlementMaster))]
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
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ContractFileGenerationSc>))]
    [KnownTypeAttribute(typeof(global::Model.ContractFileGenerationSc))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.PrePrintedCommonContractNCDEXSC>))]
    [KnownTypeAttribute(typeof(global::Model.PrePrintedCommonContractNCDEXSC))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.PrePrintedCommonContractMCXSC>))]
    [KnownTypeAttribute(typeof(global::Model.PrePrintedCommonContractMCXSC))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ClientDealerMappingParamSC>))]
    [KnownTypeAttribute(typeof(global::Model.ClientDealerMappingParamSC))]
    [KnownTypeAttribute(typeof(global::Model.ModelBase<global::Model.ExchSpanMarginSC>))]
    [KnownTypeAttribute(typeof(global::Model.ExchSpanMarginSC))]
    [KnownTypeAttribute(typeof(global::Model.getSettlementMaster))]
    public class ViewModelBase : BindableBase {
    }
}
