/*
 * Holds statement totals that are already formatted as strings: credit, debit, final and opening
 * amounts, with type strings beside them. Nothing here sums or formats them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancialStatementTotals
    {
        [DataMember]
        public string CrAmtTotal { get; set; }

        [DataMember]
        public string DrAmtTotal { get; set; }

        [DataMember]
        public string FinalCrDrAmtTotal { get; set; }

        [DataMember]
        public string AmtType { get; set; }

        [DataMember]
        public string OpeningAmtType { get; set; }

        [DataMember]
        public string OpeningCrDrAmtTotal { get; set; }
    }
}
