namespace FenraTo.MainReportProxy {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PDFStatus>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PDFStatus))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetSebiRegJurisdiction))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetClientBill>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetClientBill))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FinanceFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ConfirmStateFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ConfirmStateFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.POAStockinTransit>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.POAStockinTransit))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSMSDetailReportparam))]
    [System.Serializable()]
    public class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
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
            System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChanged;
            if ((handler != null)) {
                handler(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PDFStatus>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PDFStatus))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetSebiRegJurisdiction))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetClientBill>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetClientBill))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FinanceFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ConfirmStateFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ConfirmStateFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.POAStockinTransit>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.POAStockinTransit))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSMSDetailReportparam))]
    [System.Serializable()]
    public class ViewModelBase : BindableBase {
    }
}
