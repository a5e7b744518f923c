/*
 * Serializable bundle of font families, font sizes and styling strings for headers, column headers
 * and even and odd rows, passed as one contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExcelSettingsSC
    {
        /// <summary>
        /// ColFSize is nullable, so null can stand for unset, unlike HeaderFSize and RowFSize,
        /// which hold 0 when never assigned.
        /// </summary>
        [DataMember]
        public int? ColFSize { get; set; }

        [DataMember]
        public string ColFontFamily { get; set; }

        [DataMember]
        public string ColHeaderB { get; set; }

        [DataMember]
        public string ColHeaderF { get; set; }

        [DataMember]
        public string HeadFontFamily { get; set; }

        [DataMember]
        public string HeaderF { get; set; }

        [DataMember]
        public double HeaderFSize { get; set; }

        [DataMember]
        public string RowEvenB { get; set; }

        [DataMember]
        public double RowFSize { get; set; }

        [DataMember]
        public string RowOddB { get; set; }
    }
}
