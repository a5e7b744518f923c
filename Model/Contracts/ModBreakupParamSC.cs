/*
 * Bundles parameters as a data contract: four strings, including the XML file name, four DateTime
 * members and six int members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBreakupParamSC
    {
        [DataMember]
        public string tcXmlFile { get; set; }

        [DataMember]
        public int tnBeneficiaryTransfer { get; set; }

        [DataMember]
        public string tcOptiontyp { get; set; }

        [DataMember]
        public int tnAutoAllocateqty { get; set; }

        /// <summary>
        /// All four dates are non-nullable, so an absent one reads as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdDoExecutiondt { get; set; }

        [DataMember]
        public DateTime tdPayoutdate { get; set; }

        /// <summary>
        /// This is a single int, while ModBankSumParamSC holds tnAngleselection as a
        /// List&lt;int&gt;.
        /// </summary>
        [DataMember]
        public int tnAngleselection { get; set; }

        [DataMember]
        public string StatusSelection { get; set; }

        [DataMember]
        public string tcAction { get; set; }

        [DataMember]
        public DateTime tdTransactiondate { get; set; }

        [DataMember]
        public DateTime tdTrnasferdate { get; set; }

        [DataMember]
        public int tnCDSLgrosspayin { get; set; }

        [DataMember]
        public int tnNSDLgrosspayin { get; set; }

        [DataMember]
        public int tnNoOfCopies { get; set; }
    }
}
