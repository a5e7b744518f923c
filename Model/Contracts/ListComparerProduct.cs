using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Written from its caller (003 ValtetoScheduler: Distinct over a product list): two products are the
    /// same when their product codes are.
    /// </summary>
    [DataContract]
    public class ListComparerProduct : IEqualityComparer<ProductDetails>
    {
        public bool Equals(ProductDetails x, ProductDetails y)
        {
            if (ReferenceEquals(x, y)) return true;
            if (x == null || y == null) return false;
            return x.productCode == y.productCode;
        }

        public int GetHashCode(ProductDetails obj)
        {
            return obj == null || obj.productCode == null ? 0 : obj.productCode.GetHashCode();
        }
    }
}
