/*
 * Sends a group code with a margin typed as a double, unlike the string margin in
 * modOdionVarMargin.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOdionVarMarginParam
    {
        [DataMember]
        public string icgroupcode { get; set; }

        [DataMember]
        public double invarmargin { get; set; }
    }
}
