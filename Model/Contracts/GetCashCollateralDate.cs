using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashCollateralDate
    {
        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string StartDate { get; set; }
    }
}
