/*
 * Data contract for one client's front-end preference row. It holds a Check flag, row state,
 * template code and name, client code, name and type, trading permissions and percentages, and a
 * list of ModFEInstrument entries. Every member is a plain auto-property, so nothing here
 * validates values or keeps them consistent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFEPreferenceDetails
    {
        [DataMember]
        public bool Check { get; set; }

        [DataMember]
        public string instrTemplateCode { get; set; }

        [DataMember]
        public string rowState { get; set; }

        /// <summary>
        /// The permission switches are doubles, while nAllowpoaQty, nCrforsale and nStockforDelSell
        /// are ints. Copying these into ModFtLookup's short members therefore needs an explicit
        /// cast, which can overflow past 32767.
        /// </summary>
        [DataMember]
        public double allowAutoSquareOff { get; set; }

        [DataMember]
        public double allowOnlySquareOff { get; set; }

        [DataMember]
        public double allowOrderShortSelling { get; set; }

        [DataMember]
        public double deliveryAllowed { get; set; }

        [DataMember]
        public double deliveryMarginPercent { get; set; }

        [DataMember]
        public double marginAllowed { get; set; }

        [DataMember]
        public double marginPercent { get; set; }

        [DataMember]
        public int nAllowpoaQty { get; set; }

        [DataMember]
        public int nCrforsale { get; set; }

        [DataMember]
        public int nStockforDelSell { get; set; }

        [DataMember]
        public double ownOrdersAllowed { get; set; }

        [DataMember]
        public double stopBying { get; set; }

        [DataMember]
        public double stopSelling { get; set; }

        [DataMember]
        public double t2Percent { get; set; }

        [DataMember]
        public bool IsNewClient { get; set; }

        [DataMember]
        public string cTemplateCode { get; set; }

        [DataMember]
        public int nAllowSqrofMarPos { get; set; }

        [DataMember]
        public string clientCode { get; set; }

        [DataMember]
        public string clientName { get; set; }

        [DataMember]
        public string clientType { get; set; }

        [DataMember]
        public string cTemplateName { get; set; }

        /// <summary>
        /// The list has no initializer, so it stays null until assigned and serializes as null;
        /// check it before enumerating.
        /// </summary>
        [DataMember]
        public List<ModFEInstrument> listInstrument { get; set; }
    }
}
