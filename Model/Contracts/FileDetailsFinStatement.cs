using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FileDetailsFinStatement
    {
        [DataMember]
        public string SelectedClient { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string PageSkip { get; set; }
    }
}
