/*
 * Describes an analyst's scrip call: analyst code and name, scrip code and name, buy/sell and call
 * type, start and end times, stop loss and target price. All ten members are strings, so times and
 * prices travel as text and this contract does no date or number parsing.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getScripAnalystMaster
    {
        [DataMember]
        public string CANALYSTCODE { get; set; }

        [DataMember]
        public string CANALYSTNAME { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CCALLTYPE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DENDTTIME { get; set; }

        [DataMember]
        public string DSTARTTIME { get; set; }

        [DataMember]
        public string NSTOPLOSS { get; set; }

        [DataMember]
        public string NTARGETPRICE { get; set; }
    }
}
