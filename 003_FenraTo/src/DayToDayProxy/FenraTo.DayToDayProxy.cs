using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Ribbon;
using DevExpress.XtraPrinting;
using Model;

namespace FenraTo.DayToDayProxy {

    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(FenraTo.DayToDayProxy.ViewModelBase))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DeliveryRequestEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DeliveryRequestEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModNBFCtoSecurities>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModNBFCtoSecurities))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BeneficiaryDivAllocationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BeneficiaryDivAllocationSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripDataSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripDataSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ReceiptRequestEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ReceiptRequestEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClintBankAccountEnityty>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClintBankAccountEnityty))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DistinctiveNumbrs>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DistinctiveNumbrs))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modInsertShareIOdetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modInsertShareIOdetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripWiseDematDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripWiseDematDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modOpeningStockparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modOpeningStockparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modInternalCloseOutparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modInternalCloseOutparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InternalCloseOutDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InternalCloseOutDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modNBFCtoPOAparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modNBFCtoPOAparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BuyInReversalparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BuyInReversalparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BranchHoldDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BranchHoldDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modCustodialMarkUnmarkparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modCustodialMarkUnmarkparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modMakerCheckerClearanceparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modMakerCheckerClearanceparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modPledgeRequestparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modPledgeRequestparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InsertStockTransferparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InsertStockTransferparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InsertStockDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InsertStockDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DematshareInOutEditDetZoom>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DematshareInOutEditDetZoom))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modScripWiseDematDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modDematshareInOutEdit))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DematshareInOutEditDet>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DematshareInOutEditDet))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.AutoBankRecoParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.AutoBankRecoParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.MannualBankRecoParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.MannualBankRecoParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BonusallocationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BonusallocationSC))]
    [System.Runtime.Serialization.DataContractAttribute(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    public partial class BindableBase : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {

        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName)
        {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null))
            {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }


    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DeliveryRequestEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DeliveryRequestEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ModNBFCtoSecurities>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModNBFCtoSecurities))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BeneficiaryDivAllocationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BeneficiaryDivAllocationSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripDataSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripDataSC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ReceiptRequestEntity>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ReceiptRequestEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ClintBankAccountEnityty>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ClintBankAccountEnityty))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DistinctiveNumbrs>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DistinctiveNumbrs))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modInsertShareIOdetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modInsertShareIOdetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.getSettlementMaster))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.ScripWiseDematDetailsparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ScripWiseDematDetailsparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modOpeningStockparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modOpeningStockparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modInternalCloseOutparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modInternalCloseOutparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InternalCloseOutDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InternalCloseOutDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modNBFCtoPOAparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modNBFCtoPOAparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.AutoBankRecoParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DematshareInOutEditDet))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modMakerCheckerClearanceparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modMakerCheckerClearanceparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modPledgeRequestparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modPledgeRequestparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InsertStockTransferparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InsertStockTransferparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.InsertStockDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.InsertStockDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DematshareInOutEditDetZoom>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.DematshareInOutEditDetZoom))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modScripWiseDematDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modDematshareInOutEdit))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.DematshareInOutEditDet>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.MannualBankRecoParam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.modCustodialMarkUnmarkparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.modCustodialMarkUnmarkparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BuyInReversalparam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BranchHoldDetails>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BranchHoldDetails))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BuyInReversalparam>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.AutoBankRecoParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.MannualBankRecoParam))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.ModelBase<Model.BonusallocationSC>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Model.BonusallocationSC))]
    [System.Runtime.Serialization.DataContractAttribute(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm")]
    public partial class ViewModelBase : FenraTo.DayToDayProxy.BindableBase
    {
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(WrapperName="getClientlist", WrapperNamespace="", IsWrapped=true)]
    public partial class getClientlistRequest
    {
        
        public getClientlistRequest()
        {
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(WrapperName="getClientlistResponse", WrapperNamespace="", IsWrapped=true)]
    public partial class getClientlistResponse
    {

        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="", Order=0)]
        public Model.clsZipFile getClientlistResult;
        
        public getClientlistResponse()
        {
        }
        
        public getClientlistResponse(Model.clsZipFile getClientlistResult)
        {
            this.getClientlistResult = getClientlistResult;
        }
    }
}
