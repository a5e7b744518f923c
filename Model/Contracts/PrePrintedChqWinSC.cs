/*
 * Declared outside namespace Model, so its default contract namespace differs from that of the
 * Model contracts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

[DataContract]
public class PrePrintedChqWinSC
{
    [DataMember]
    public string BRANCHCODE { get; set; }

    [DataMember]
    public string cBankCode { get; set; }

    [DataMember]
    public bool NSelect { get; set; }
}
