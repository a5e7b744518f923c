using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>Several objects (lists and their parameters) sent to the server together, in the order added.</summary>
    [CollectionDataContract]
    public class ListContainerObj : List<object>
    {
        public void AddCollection(params object[] items)
        {
            AddRange(items);
        }
    }
}
