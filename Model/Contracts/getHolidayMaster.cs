/*
 * Data contract for one holiday row: a DateTime, a row number, and description and market strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getHolidayMaster
    {
        /// <summary>
        /// If the element is absent, the date stays DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime HolidayDate { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string HolidayDescription { get; set; }

        [DataMember]
        public string HolidayMarket { get; set; }
    }
}
