/*
 * Serializable query parameters: source, menu option and operator name strings, a start and an end
 * hit date, and two int selectors.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDailyHitParam
    {
        [DataMember]
        public string tcFiredfrom { get; set; }

        [DataMember]
        public string tcMenuoption { get; set; }

        [DataMember]
        public string tcOperatorname { get; set; }

        /// <summary>
        /// Both dates are non-nullable, so values not supplied arrive as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdDailendhitdate { get; set; }

        [DataMember]
        public DateTime tdDailstarthitdate { get; set; }

        [DataMember]
        public int tnEntiremenu { get; set; }

        [DataMember]
        public int tnEntireoperator { get; set; }
    }
}
