using System;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Kinds of value a field holds. Members carry implicit values 0, 1 and 2, so adding one
    /// anywhere but the end shifts every later value.
    /// </summary>
    public enum DataType
    {
        String,
        DateTime,
        Int

    }

    /// <summary>
    /// One member per client screen. ClErrorMessage exists only here; the FenraTo.ClientMasterInst
    /// copy ends at CentralKycDetail, so the two cannot be converted by number past that point.
    /// </summary>
    public enum FormName
    {
        ClientMaster,
        KRAI,
        KRAII,
        KRAIII,
        BankDPDetail,
        BrokerageI,
        BrokerageII,
        BrokerageIII,
        Institutional,
        SMS,
        GroupingDetails,
        OtherDetails,
        Derivatives,
        NomineeDetails,
        BillingDetails,
        RemissierDetails,
        RemissierDetails1,
        ExtraDetails,
        ReferenceDetails,
        SegmentProduct,
        BrokZoom,
        RemiExchZoom,
        RemiExchZoom1,             
        JointHolder,
        SetupAccount,
        FATCA,
        FATCA1,
        SHFATCA,
        THFATCA,
        NonIndFatca,
        CentralKycDetail,
        ClErrorMessage
    }
}
