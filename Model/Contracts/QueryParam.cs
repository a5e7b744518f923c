/*
 * Holds TableAlias and four column-name strings for a query as a data contract; nothing here
 * checks them, and unset ones stay null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class QueryParam
    {
        [DataMember]
        public string TableAlias { get; set; }

        [DataMember]
        public string GroupColumnName { get; set; }

        [DataMember]
        public string ExchangeColumnName { get; set; }

        [DataMember]
        public string SettleColumnName { get; set; }

        [DataMember]
        public string BookTypeColumnName { get; set; }
    }
}
