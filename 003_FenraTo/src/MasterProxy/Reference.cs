namespace FenraTo.MasterProxy {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DPDetailsSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripSpecificValuationParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getReferenceMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DPDetailsSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modBrokerageVariation))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modBrokerageVariation>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SubBrokerageDetailSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SubBrokerageDetailSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FullFamilyMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.getReferenceMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.getglobalcharges>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetRelationshipMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetProductMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetProductMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CliUccDetailsParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CliUccDetailsParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.AppendInformationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getglobalcharges))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.EmailFaxAutomateSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModFTPrefRiskTemplate>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripSpecificValuationParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.AppendInformationSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModFTPrefRiskTemplate))]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    public class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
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
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modBrokerageVariation>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getReferenceMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modBrokerageVariation))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DPDetailsSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DPDetailsSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.AppendInformationSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.SubBrokerageDetailSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.SubBrokerageDetailSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.getReferenceMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FullFamilyMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetRelationshipMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetProductMaster>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetProductMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripSpecificValuationParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CliUccDetailsParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CliUccDetailsParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.getglobalcharges>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getglobalcharges))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.EmailFaxAutomateSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModFTPrefRiskTemplate>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.AppendInformationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripSpecificValuationParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModFTPrefRiskTemplate))]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    public class ViewModelBase : BindableBase {
    }
}
