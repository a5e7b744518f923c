/*
 * Holds one process-wide cancel flag, which is false until some code sets it.
 */
using Model;

namespace FenraTo.ClientMasterInst
{
    public static class _CheckCancel
    {
        private static bool _CancelBit;
        public static bool _CancelFlag
        {
            get { return _CancelBit; }
            set { _CancelBit = value; }
        }
    }
}
