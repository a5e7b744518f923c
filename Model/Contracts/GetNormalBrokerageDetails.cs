/*
 * Serializable data contract of eleven values: five ints, five strings and one double, with no
 * behaviour linking them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetNormalBrokerageDetails
    {
        [DataMember]
        public int BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string DSQRS { get; set; }

        [DataMember]
        public int DSQUARE { get; set; }

        [DataMember]
        public int ENDRS { get; set; }

        [DataMember]
        public int OPENPOS { get; set; }

        [DataMember]
        public string OPPOSRS { get; set; }

        /// <summary>
        /// STARTS is the only double here, while ENDRS and the other numeric members are int, so
        /// they hold only whole numbers and read as 0 when absent.
        /// </summary>
        [DataMember]
        public double STARTS { get; set; }

        [DataMember]
        public string VSQAURERS { get; set; }

        [DataMember]
        public int VSQUARE { get; set; }

        [DataMember]
        public string ROWID { get; set; }
    }
}
