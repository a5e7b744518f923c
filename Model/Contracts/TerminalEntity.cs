/*
 * Flat serializable record that combines client, delivery-client and pro-client codes and names
 * with a terminal code, several URL strings and character-matching settings. Every member is a
 * public auto-property marked DataMember, so each travels as its own element and none is computed
 * from another. With no Order set, elements follow the serializer's default alphabetical order,
 * not declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TerminalEntity
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string CTERMINALCODE { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string ProClientCode { get; set; }

        [DataMember]
        public string cbankurl { get; set; }

        [DataMember]
        public string ccancelesignresponceurl { get; set; }

        [DataMember]
        public string cdownloaddocresponceurl { get; set; }

        [DataMember]
        public string DeliveryClientCode { get; set; }

        /// <summary>
        /// Non-nullable int, so a row number left unset arrives as 0.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string TerminalName { get; set; }

        [DataMember]
        public string DeliveryClientName { get; set; }

        [DataMember]
        public string ProClientName { get; set; }

        [DataMember]
        public string curl { get; set; }

        [DataMember]
        public string AppearanceString { get; set; }

        /// <summary>
        /// CFIRMNUMBER and FirmNumber are separate members that nothing here keeps equal, so a
        /// caller must set whichever one the receiver reads.
        /// </summary>
        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string Character { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string IncludeExclude { get; set; }

        [DataMember]
        public string IntenalTerminal { get; set; }

        /// <summary>
        /// LeftChar, RightChar and ProductDescription are ints, so each defaults to 0 rather than
        /// null when unset.
        /// </summary>
        [DataMember]
        public int LeftChar { get; set; }

        [DataMember]
        public string PerticularProduct { get; set; }

        [DataMember]
        public int ProductDescription { get; set; }

        [DataMember]
        public int RightChar { get; set; }

        [DataMember]
        public string TransactionBeginWith { get; set; }

        [DataMember]
        public string brcode { get; set; }

        [DataMember]
        public string coperator { get; set; }
    }
}
