using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Five enum members. The serializer sends them by name, so renaming a member changes the
    /// serialized form. A value without EnumMember cannot be serialized.
    /// </summary>
    [DataContract]
    public enum MyChartType
    {
        [EnumMember]
        Pie,
        [EnumMember]
        Bar,
        [EnumMember]
        BarChart,
        [EnumMember]
        MultiBarChart,
        [EnumMember]
        TrendGraph
    }
}
