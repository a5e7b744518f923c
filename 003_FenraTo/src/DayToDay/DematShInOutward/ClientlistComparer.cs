using System.Collections.Generic;
using Model;

namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Two client rows count as equal when their client codes match, so Distinct keeps one row per
    /// client (the first in list order) in the client search windows.
    /// </summary>
    public class ClientlistComparer : IEqualityComparer<Clientlist>
    {
        public bool Equals(Clientlist x, Clientlist y)
        {
            return x.CLIENTCODE == y.CLIENTCODE;
        }

        public int GetHashCode(Clientlist obj)
        {
            return obj.CLIENTCODE == null ? 0 : obj.CLIENTCODE.GetHashCode();
        }
    }
}
