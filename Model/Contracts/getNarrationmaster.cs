/*
 * Data contract for a narration entry: four narration lines, a code, a purpose and a narration
 * code, all strings, along with an IDisposable implementation.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Dispose is not a DataMember, so implementing IDisposable leaves the serialized form
    /// unchanged.
    /// </summary>
    [DataContract]
    public class getNarrationmaster : IDisposable
    {
        /// <summary>
        /// Each narration line is an independent string, and the class neither joins them nor
        /// checks their length.
        /// </summary>
        [DataMember]
        public string NARRATION1 { get; set; }

        [DataMember]
        public string NARRATION2 { get; set; }

        [DataMember]
        public string NARRATION3 { get; set; }

        [DataMember]
        public string NARRATION4 { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string PURPOSE { get; set; }

        [DataMember]
        public string NARRATECODE { get; set; }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}
