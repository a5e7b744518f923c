namespace FenraTo.QueryDataProxy {
    using System.Runtime.Serialization;
    using System;
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.UltimateStatusDeliveryCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DelSharesDematCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.UltimateStatusDeliveryCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ActualSettlementReportParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ActualSettlementReportParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CashSegmentClientEntitySC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CashSegmentClientEntitySC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getClientlisttable))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BeneficiaryPOAStockEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PoolDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PoolDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModClientlist>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModClientlist))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ShortageDeliveryEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ShortageDeliveryEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientSpanMarginCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DelSharesDematCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BrokTallyCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BrokTallyCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BeneficiaryPOAStockEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientSpanMarginCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.RunningBalanceCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.RunningBalanceCriteria))]
    public class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        private System.ComponentModel.PropertyChangedEventHandler propertyChangedField;

        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                System.ComponentModel.PropertyChangedEventHandler current;
                System.ComponentModel.PropertyChangedEventHandler previous;
                current = this.propertyChangedField;
                do {
                    previous = current;
                    System.ComponentModel.PropertyChangedEventHandler prop = (System.ComponentModel.PropertyChangedEventHandler)System.Delegate.Combine(previous, value);
                    current = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedField, prop, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.ComponentModel.PropertyChangedEventHandler current;
                System.ComponentModel.PropertyChangedEventHandler previous;
                current = this.propertyChangedField;
                do {
                    previous = current;
                    System.ComponentModel.PropertyChangedEventHandler prop = (System.ComponentModel.PropertyChangedEventHandler)System.Delegate.Remove(previous, value);
                    current = System.Threading.Interlocked.CompareExchange(ref this.propertyChangedField, prop, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler changed;
            changed = this.propertyChangedField;
            if ((changed != null)) {
                changed(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.UltimateStatusDeliveryCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ShortageDeliveryEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BeneficiaryPOAStockEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.PoolDetailsparam>))]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.UltimateStatusDeliveryCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModTurnoverSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModTurnoverSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ActualSettlementReportParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ActualSettlementReportParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DelSharesDematCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.CashSegmentClientEntitySC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getClientlisttable))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.NotionalPrfLossFilterCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.NotionalPrfLossFilterCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.PoolDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModClientlist>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModClientlist))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ShortageDeliveryEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.CashSegmentClientEntitySC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BeneficiaryPOAStockEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BrokTallyCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BrokTallyCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClientSpanMarginCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClientSpanMarginCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.RunningBalanceCriteria>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.RunningBalanceCriteria))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DelSharesDematCriteria>))]
    public class ViewModelBase : FenraTo.QueryDataProxy.BindableBase {
    }
}
