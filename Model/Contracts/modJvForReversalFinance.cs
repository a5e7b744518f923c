/*
 * Declares an empty data contract in Model.DayToDay rather than Model, so callers must import that
 * namespace.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.DayToDay
{
    [DataContract]
    public class modJvForReversalFinance
    {
    }
}
