/*
 * Small data contract naming a file, plus three integer settings: a selected client number, a copy
 * count and a page skip.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FileDetailsFinStatement
    {
        [DataMember]
        public int SelectedClient { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public int PageSkip { get; set; }
    }
}
