namespace FenraTo.AddonProxy {
    using System.Diagnostics;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModHirerchyMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DigitalContract))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ExchSpanMarginSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modChqRetDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modChqRetDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ExchSpanMarginSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SpanPenaltyJVRequestSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SpanPenaltyJVRequestSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModHirerchyMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DigitalContract>))]
    public class BindableBase : System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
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


    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModHirerchyMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DigitalContract))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ExchSpanMarginSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modChqRetDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modChqRetDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ExchSpanMarginSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SpanPenaltyJVRequestSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SpanPenaltyJVRequestSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModHirerchyMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DigitalContract>))]
    public class ViewModelBase : BindableBase {
        
    }
}
