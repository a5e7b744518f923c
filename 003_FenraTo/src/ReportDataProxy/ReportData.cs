#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    using System.Runtime.Serialization;
    using System;
    
        
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(FenraTo.ReportDataProxy.ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CashSegmentClientEntitySC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CashSegmentClientEntitySC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetSebiRegJurisdiction))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientSpanMarginCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientSpanMarginCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSMSDetailReportparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientBrokerageSlabDetailParamSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientBrokerageSlabDetailParamSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DelSharesDematCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DelSharesDematCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.RunningBalanceCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.RunningBalanceCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PoolDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PoolDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BrokTallyCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BrokTallyCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FinanceFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ShortageDeliveryEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ShortageDeliveryEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.dpChargesOffSet))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.UltimateStatusDeliveryCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.UltimateStatusDeliveryCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    public partial class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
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

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CashSegmentClientEntitySC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CashSegmentClientEntitySC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.GetSebiRegJurisdiction>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.GetSebiRegJurisdiction))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ShortageDeliveryEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientSpanMarginCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientSpanMarginCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modSMSDetailReportparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modSMSDetailReportparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientBrokerageSlabDetailParamSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientBrokerageSlabDetailParamSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DelSharesDematCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DelSharesDematCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.RunningBalanceCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.RunningBalanceCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PoolDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PoolDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BrokTallyCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BrokTallyCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.FinanceFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.FinanceFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ShortageDeliveryEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.dpChargesOffSet))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.UltimateStatusDeliveryCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.UltimateStatusDeliveryCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    public partial class ViewModelBase : FenraTo.ReportDataProxy.BindableBase {
    }
}

#pragma warning restore 1591
