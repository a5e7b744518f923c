/*
 * Describes one menu entry as a data contract: names, prompts and a path as strings, Restrict as a
 * string rather than a bool, and an int nAspUniqueid that reads as 0 when absent from the input.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuLevelName
    {
        [DataMember]
        public string MenuName { get; set; }

        [DataMember]
        public string CJMENU_NAME { get; set; }

        [DataMember]
        public string Restrict { get; set; }

        [DataMember]
        public string cmenuprompt { get; set; }

        [DataMember]
        public string cmenuParentprompt { get; set; }

        [DataMember]
        public string cmenupath { get; set; }

        [DataMember]
        public int nAspUniqueid { get; set; }
    }
}
