using System;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Same as DataType in FenraTo.ClientMaster, but a separate type, so the two cannot be
    /// assigned to each other without a cast.
    /// </summary>
    public enum DataType
    {
        String,
        DateTime,
        Int

    }

    /// <summary>
    /// This list matches the FenraTo.ClientMaster FormName up to CentralKycDetail, but has no
    /// ClErrorMessage member.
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
        CentralKycDetail
    }
}
