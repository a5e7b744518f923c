/*
 * Serializable record carrying only a client code string, which is null until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class tblCollateralDet
    {
        [DataMember]
        public string ClientCode { get; set; }
    }
}
