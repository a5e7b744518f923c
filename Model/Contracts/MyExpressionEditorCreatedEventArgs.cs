using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyExpressionEditorCreatedEventArgs
    {
        [DataMember]
        public string ExpressionEditorControl { get; set; }

        [DataMember]
        public string ExpressionEditorMode { get; set; }

        [DataMember]
        public string Handled { get; set; }
    }
}
