/*
 * Carries one client's IPV record as a data contract. It holds the client code and mobile number,
 * image, PAN, proof and uploaded-document bytes with their file names, a video clip and URL, and
 * checker, status and action fields. Every member is a plain auto-property with no checks.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modIpvDetails
    {
        /// <summary>
        /// IsModified is a data member, so its value goes out with the record instead of staying
        /// local.
        /// </summary>
        [DataMember]
        public bool IsModified { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string cImageFileType { get; set; }

        [DataMember]
        public string cCheckerIpAddress { get; set; }

        [DataMember]
        public string cCheckerName { get; set; }

        [DataMember]
        public string cClientImageFileName { get; set; }

        [DataMember]
        public string cDocumentType { get; set; }

        [DataMember]
        public string cMobile { get; set; }

        [DataMember]
        public string cQuestions { get; set; }

        [DataMember]
        public string cUploadedDocFileName { get; set; }

        [DataMember]
        public string cVideoUrl { get; set; }

        /// <summary>
        /// Both dates are non-nullable and default to DateTime.MinValue when never set.
        /// </summary>
        [DataMember]
        public DateTime dCheckerDate { get; set; }

        [DataMember]
        public DateTime dDateofReceipt { get; set; }

        /// <summary>
        /// Each byte array is written inline into the serialized message, so every image or clip
        /// adds its full size to each transfer.
        /// </summary>
        [DataMember]
        public byte[] pClientImage { get; set; }

        [DataMember]
        public byte[] pUploadPanCopy { get; set; }

        [DataMember]
        public string pUploadPanFileName { get; set; }

        [DataMember]
        public byte[] pUploadProofCopy { get; set; }

        [DataMember]
        public string pUploadProofFileName { get; set; }

        [DataMember]
        public byte[] pUploadedDoc { get; set; }

        [DataMember]
        public byte[] pVedioClip { get; set; }

        /// <summary>
        /// NSelect is a string here, while modOpeningLetter declares a property of the same name as
        /// a bool.
        /// </summary>
        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string Source { get; set; }

        [DataMember]
        public string cAction { get; set; }

        [DataMember]
        public string cCheckerRemarks { get; set; }

        [DataMember]
        public string cStatus { get; set; }
    }
}
