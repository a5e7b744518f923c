/*
 * Carries one row with three address lines, a code, a name and NROWNUMBER, all strings, as
 * auto-properties. It also implements IDisposable with an empty Dispose, so it can sit in a using
 * statement and disposing it leaves every property unchanged.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ZonalMasterSC : IDisposable
    {
        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string CZONAME { get; set; }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}
