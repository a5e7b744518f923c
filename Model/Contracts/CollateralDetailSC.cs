/*
 * Data contract for one collateral detail row: scrip, exchange, instrument, date, quantity and
 * valuation members, plus DeleteFlag and SUCSESSFLAG strings. Dates differ in nullability and
 * numbers mix double and int, so each member must be read with its own type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CollateralDetailSC
    {
        [DataMember]
        public string DeleteFlag { get; set; }

        /// <summary>
        /// Nullable, so an unset date serializes as nil rather than as a default date.
        /// </summary>
        [DataMember]
        public DateTime? DCOLRECDATE { get; set; }

        /// <summary>
        /// Not nullable: when unset it holds DateTime.MinValue and is serialized as that value.
        /// </summary>
        [DataMember]
        public DateTime DEXPIRYDATE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NESTVALUE { get; set; }

        [DataMember]
        public string COOWNCODE { get; set; }

        [DataMember]
        public DateTime? DINSTDATE { get; set; }

        [DataMember]
        public int NQUANTITY { get; set; }

        /// <summary>
        /// An int, unlike the double NESTVALUE, so a fractional collateral value cannot be held
        /// here.
        /// </summary>
        [DataMember]
        public int NCOLLVALUE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CCOLLATERALREMARKS { get; set; }

        [DataMember]
        public string CEGROUP { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CINSTRUMENTTYPE { get; set; }

        [DataMember]
        public string CISSUEBANK { get; set; }

        [DataMember]
        public int NCOLTYPE { get; set; }

        [DataMember]
        public double NHAIRCUT { get; set; }

        [DataMember]
        public string NINSTNUMBER { get; set; }

        [DataMember]
        public int NMARKETRATE { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CCASHEQUIVAL { get; set; }

        [DataMember]
        public string SUCSESSFLAG { get; set; }
    }
}
