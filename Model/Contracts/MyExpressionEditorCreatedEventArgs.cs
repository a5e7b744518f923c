using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyExpressionEditorCreatedEventArgs
    {
        [DataMember]
        public object ExpressionEditorControl { get; set; }

        [DataMember]
        public string ExpressionEditorMode { get; set; }

        [DataMember]
        public bool Handled { get; set; }
    }
}
