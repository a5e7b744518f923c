using System;

namespace FenraTo.QuanevoData.DpPool_Details
{
    /// <summary>
    /// A value read as an int, 0 when it does not read as one (ClientDematConf passes its flags
    /// through it).
    /// </summary>
    public static class ParseExtensions
    {
        public static int IntParseSafe(this object value)
        {
            int result;
            return int.TryParse(Convert.ToString(value), out result) ? result : 0;
        }
    }
}
