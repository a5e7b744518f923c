// Stand-in: EwiErrorHelper is one of the program's hidden-string holders, and its table is not part of
// the source. Its member throws NotSupportedException; nothing is decoded or put in its place.
namespace FenraTo.SystemSupport
{
    internal static class EwiErrorHelper
    {
        internal static string x1aFunction
        {
            get { throw new System.NotSupportedException("EwiErrorHelper.x1aFunction: the hidden string table is not part of the source."); }
        }
    }
}
