/*
 * Offers two serializable export choices, Single_PDF_File as 0 and Split_PDF_File as 1, each sent
 * by name through EnumMember.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum PDFExportCriteria
    {
        [EnumMember]
        Single_PDF_File,
        [EnumMember]
        Split_PDF_File
    }
}
