/*
 * Holds two strings, DateSetting and cboSelectionCriteria; neither is parsed or checked here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GlMarDefSet
    {
        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string cboSelectionCriteria { get; set; }
    }
}
