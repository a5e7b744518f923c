/*
 * Holds a start and an end DateTime; absent values become DateTime.MinValue, and no ordering
 * between them is enforced.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashCollateralDate
    {
        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }
    }
}
