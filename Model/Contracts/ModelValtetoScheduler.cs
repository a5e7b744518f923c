/*
 * Describes a scheduled job for transport through the data contract serializer. It holds a name,
 * type and run flags, an interval, and start and end dates and times. It also holds a query string
 * and URL, a binary parameter blob, file and FTP locations with credentials, and e-mail and mobile
 * recipients. Only jobFor, IsRunJob and JobInterval are ints, and isFTPNeeded is the only bool.
 * The other members are strings, DateTimes or a byte array.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModelValtetoScheduler
    {
        [DataMember]
        public string queryString { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string url { get; set; }

        [DataMember]
        public string JobName { get; set; }

        [DataMember]
        public int jobFor { get; set; }

        [DataMember]
        public int IsRunJob { get; set; }

        [DataMember]
        public string JobParamFileName { get; set; }

        [DataMember]
        public bool isFTPNeeded { get; set; }

        /// <summary>
        /// Data member names are case-sensitive, so jobtype and JobType are two distinct elements,
        /// each set and read on its own.
        /// </summary>
        [DataMember]
        public string jobtype { get; set; }

        [DataMember]
        public int JobInterval { get; set; }

        /// <summary>
        /// Date and time are separate DateTime members. Any that are never assigned hold
        /// DateTime.MinValue, and that value is still serialized.
        /// </summary>
        [DataMember]
        public DateTime JobStartDate { get; set; }

        [DataMember]
        public DateTime JobStartTime { get; set; }

        /// <summary>
        /// The serializer writes a byte array as base64 text, and a null array as a nil element.
        /// </summary>
        [DataMember]
        public byte[] jobParam { get; set; }

        [DataMember]
        public DateTime mcJobEndDateTime { get; set; }

        [DataMember]
        public string FileLocation { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string FTPLocation { get; set; }

        [DataMember]
        public string FTPPassword { get; set; }

        [DataMember]
        public string FTPUserName { get; set; }

        [DataMember]
        public DateTime JobEndDate { get; set; }

        [DataMember]
        public DateTime JobEndTime { get; set; }

        [DataMember]
        public string EmailFrom { get; set; }

        [DataMember]
        public string EmailSMSSendOn { get; set; }

        [DataMember]
        public string EmailTo { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string JobType { get; set; }

        [DataMember]
        public string Mobile { get; set; }
    }
}
