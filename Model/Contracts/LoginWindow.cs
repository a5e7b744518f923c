using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LoginWindow : IDisposable
    {
        [DataMember]
        public object Background { get; set; }

        [DataMember]
        public string LoginBox { get; set; }

        [DataMember]
        public object Margin { get; set; }

        [DataMember]
        public string PageStack { get; set; }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}
