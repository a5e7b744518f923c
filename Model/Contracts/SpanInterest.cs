/*
 * Eight values sent by name; the first, numbered 0, is the default. Reordering the members changes
 * their numbers but not their serialized names.
 */
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum SpanInterest
    {
        [EnumMember]
        SpanInterest,
        [EnumMember]
        ArbitrageInterest,
        [EnumMember]
        FundsInterest,
        [EnumMember]
        REMSPANINTCAL,
        [EnumMember]
        DPCSPANINT,
        [EnumMember]
        ARBITRAGEINTCAL,
        [EnumMember]
        COMPWD,
        [EnumMember]
        Scheduler
    }
}
