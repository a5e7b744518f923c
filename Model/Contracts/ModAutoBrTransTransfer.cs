/*
 * Represents one trade row as a data contract. It carries client, branch, exchange, book type and
 * scrip codes, order and trade identifiers and times, replace codes, rates, quantities, and lot,
 * price and unit factors. RowState and COPERATION are plain strings, and many N-prefixed members
 * such as NSETTLEMENT, NTRANSACTION and NSTRIKEPRICE are strings too, so a receiver must parse
 * them. Rates, quantities and denominators are doubles. The numerators, NTRADEABLELOT and
 * NREPLACEPRODCODE are ints, and NSUBTRANSACTION is a long.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoBrTransTransfer
    {
        [DataMember]
        public string RowState { get; set; }

        /// <summary>
        /// NFINAL_RAT1 and ORIGNALNFINAL_RAT1 are separate doubles. Nothing in this class keeps
        /// them in step, so a caller that changes one decides whether to change the other.
        /// </summary>
        [DataMember]
        public double NFINAL_RAT1 { get; set; }

        [DataMember]
        public double NMARKETRATE { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public double NQUANTITY { get; set; }

        [DataMember]
        public double ORIGNALNFINAL_RAT1 { get; set; }

        /// <summary>
        /// This is an int, while NQUANTITY and nLotQuantity are doubles. Dividing NQUANTITY by
        /// NTRADEABLELOT is therefore double division, so 150 / 100 gives 1.5, and a zero lot gives
        /// Infinity instead of an exception.
        /// </summary>
        [DataMember]
        public int NTRADEABLELOT { get; set; }

        [DataMember]
        public string NBROKPERCONTRACT { get; set; }

        [DataMember]
        public string cParent { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string COPTIONTYPE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        /// <summary>
        /// If NGENERALNUMERATOR is divided by this value, the int is promoted to double, so 1 / 0.0
        /// gives Infinity rather than throwing. The NPRICENUMERATOR and NPRICEDENOMINATOR pair
        /// behaves the same way.
        /// </summary>
        [DataMember]
        public double NGENERALDENOMINATOR { get; set; }

        [DataMember]
        public int NGENERALNUMERATOR { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }

        [DataMember]
        public string NSTRIKEPRICE { get; set; }

        [DataMember]
        public string COPERATION { get; set; }

        [DataMember]
        public string CREPLACEBRCODE { get; set; }

        [DataMember]
        public string CREPLACECODE { get; set; }

        [DataMember]
        public string CUNITOFMEASUREMENT { get; set; }

        [DataMember]
        public string CUNITOFTRADING { get; set; }

        [DataMember]
        public double NBASEUNIT { get; set; }

        [DataMember]
        public double NPRICEDENOMINATOR { get; set; }

        [DataMember]
        public int NPRICENUMERATOR { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }

        [DataMember]
        public double nLotQuantity { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CINSTRUTYP { get; set; }

        [DataMember]
        public string COLDCLIENTID { get; set; }

        [DataMember]
        public string CORDERNUMBER { get; set; }

        /// <summary>
        /// CORDERTIME, CTRADETIME and DSAUDADATE are strings, so their formats are not checked when
        /// the contract is read.
        /// </summary>
        [DataMember]
        public string CORDERTIME { get; set; }

        [DataMember]
        public string CORIGNALTERMINAL { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CTRADENUMBER { get; set; }

        [DataMember]
        public string CTRADETIME { get; set; }

        [DataMember]
        public string DSAUDADATE { get; set; }

        [DataMember]
        public string NMULTIPLIER { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        /// <summary>
        /// This is a long, unlike the string NTRANSACTION, so the two cannot be compared without
        /// converting one of them.
        /// </summary>
        [DataMember]
        public long NSUBTRANSACTION { get; set; }

        [DataMember]
        public int NREPLACEPRODCODE { get; set; }

        [DataMember]
        public string CNET4 { get; set; }

        [DataMember]
        public string nRowNo { get; set; }

        [DataMember]
        public string cClearbooktypecode { get; set; }

        [DataMember]
        public string cClearexchcode { get; set; }

        [DataMember]
        public string lcbuy { get; set; }

        [DataMember]
        public string lcsell { get; set; }

        [DataMember]
        public string nClearvallan { get; set; }
    }
}
