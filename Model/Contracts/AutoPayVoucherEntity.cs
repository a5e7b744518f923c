/*
 * Holds chkSettSel as an int rather than a bool; it defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoPayVoucherEntity
    {
        [DataMember]
        public int chkSettSel { get; set; }
    }
}
