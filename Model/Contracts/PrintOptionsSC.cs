/*
 * Gathers output index, print option, file name, copy count, selection ranges and scope flags for
 * a print run into one data contract. It implements IDisposable, but Dispose is not a data member
 * and releases nothing, so an instance keeps every value after Dispose and stays usable.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PrintOptionsSC : IDisposable
    {
        [DataMember]
        public int OutputIndex { get; set; }

        [DataMember]
        public string PrintOption { get; set; }

        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public int NoofCopies { get; set; }

        [DataMember]
        public string AlphaSelFrom { get; set; }

        [DataMember]
        public string AlphaSelTo { get; set; }

        [DataMember]
        public string UdsSelTxt { get; set; }

        /// <summary>
        /// These bools are independent; nothing here stops, for example, IsAlphabeticalSelected and
        /// IsRangeSelected from both being true.
        /// </summary>
        [DataMember]
        public bool IsReportOrderAlpha { get; set; }

        [DataMember]
        public bool IsClientEntire { get; set; }

        [DataMember]
        public bool IsCompanyEntire { get; set; }

        [DataMember]
        public bool IsAlphabeticalSelected { get; set; }

        [DataMember]
        public bool IsRangeSelected { get; set; }

        [DataMember]
        public string CompNameFrom { get; set; }

        [DataMember]
        public string CompNameTo { get; set; }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}
