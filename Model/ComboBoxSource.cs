using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>The items of a combo box, in the order they are added.</summary>
    [CollectionDataContract]
    public class ComboBoxSource : List<ComboBoxData>
    {
    }
}
