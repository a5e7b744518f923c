/*
 * Serializable registration row carrying a row state, firm number, client code and name, exchange
 * code and exchange operation, all as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UccRegistration
    {
        /// <summary>
        /// RowState is a free string; this class defines no allowed values for it.
        /// </summary>
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string Firmnumber { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string Exchoperation { get; set; }
    }
}
