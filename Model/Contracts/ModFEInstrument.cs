/*
 * Data contract holding a single instrument template code, used as the element type of
 * ModFEPreferenceDetails.listInstrument.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFEInstrument
    {
        [DataMember]
        public string instrTemplateCode { get; set; }
    }
}
