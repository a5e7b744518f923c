/*
 * Serializable session and firm context that carries user identity, firm and branch codes,
 * financial year, company and correspondence addresses, display switches and request metadata
 * together in one data contract. Every property is a plain auto-property, so nothing here
 * validates or fills defaults: strings start null, bools false and ints zero until a caller sets
 * them. No member sets Name or Order, so each property name is its wire name and the serializer
 * orders members alphabetically. Renaming a property therefore breaks any peer that still uses the
 * old name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modUser
    {
        [DataMember]
        public string FPath { get; set; }

        [DataMember]
        public string UserName { get; set; }

        [DataMember]
        public string BranchID { get; set; }

        [DataMember]
        public string FinancialYear { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string CINNumber { get; set; }

        [DataMember]
        public string CompanyAddress1 { get; set; }

        [DataMember]
        public string CompanyAddress2 { get; set; }

        [DataMember]
        public string DataString { get; set; }

        [DataMember]
        public string FromEmailAddress { get; set; }

        [DataMember]
        public string FromEmailDisplayName { get; set; }

        [DataMember]
        public bool OleClass { get; set; }

        [DataMember]
        public string Password { get; set; }

        [DataMember]
        public string TelnoFen { get; set; }

        [DataMember]
        public string UserCode { get; set; }

        [DataMember]
        public int Commodity { get; set; }

        [DataMember]
        public bool IgnoreDecimal { get; set; }

        [DataMember]
        public bool IsNsdlAuthoriseUser { get; set; }

        [DataMember]
        public bool ShowRunDate { get; set; }

        [DataMember]
        public bool ShowRunTime { get; set; }

        [DataMember]
        public string CorrAddres1 { get; set; }

        [DataMember]
        public string CorrAddress2 { get; set; }

        [DataMember]
        public string IP1 { get; set; }

        [DataMember]
        public string IP3 { get; set; }

        [DataMember]
        public string MA_TCD_PartNos { get; set; }

        [DataMember]
        public string MyUri { get; set; }

        [DataMember]
        public string PANNumber { get; set; }

        [DataMember]
        public string Product { get; set; }

        [DataMember]
        public int RequestNo { get; set; }

        [DataMember]
        public string RequestSource { get; set; }

        [DataMember]
        public string Version { get; set; }

        [DataMember]
        public string cLoginComputer { get; set; }

        /// <summary>
        /// dLicencedt is text, not DateTime, so any date parsing is left to the consumer.
        /// </summary>
        [DataMember]
        public string dLicencedt { get; set; }

        /// <summary>
        /// gRptSetting holds a nested type from Login, and that type must itself be serializable by
        /// the data contract serializer or serializing this object fails.
        /// </summary>
        [DataMember]
        public Login.ReportSetting gRptSetting { get; set; }

        [DataMember]
        public string lcLicVal { get; set; }
    }
}
