using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum PageStatus
    {
        [EnumMember]
        UnChecked,
        [EnumMember]
        Loading,
        [EnumMember]
        Loaded,
        [EnumMember]
        ERROR,
        [EnumMember]
        Idel,
        [EnumMember]
        InComplete,
        [EnumMember]
        BusyIndicatorIsBusy,
        [EnumMember]
        Completed,
        [EnumMember]
        CompletedLoading,
        [EnumMember]
        DataLoaded,
        [EnumMember]
        DataLoading,
        [EnumMember]
        DataRetrived,
        [EnumMember]
        Fetched,
        [EnumMember]
        Fetching,
        [EnumMember]
        Finish,
        [EnumMember]
        Finished,
        [EnumMember]
        Free,
        [EnumMember]
        Generated,
        [EnumMember]
        LoadingData,
        [EnumMember]
        Opened,
        [EnumMember]
        Opening,
        [EnumMember]
        Processing,
        [EnumMember]
        Ready,
        [EnumMember]
        Refresh,
        [EnumMember]
        Start,
        [EnumMember]
        Unloaded,
        [EnumMember]
        View,
        [EnumMember]
        Waiting
    }
}
