/*
 * Holds one process-wide validation flag, which starts false until assigned.
 */
namespace FenraTo.ClientMasterInst
{
    public static class _Validate
    {
        private static bool _ChkBit;
        public static bool _ChkValidate
        {
            get { return _ChkBit; }
            set { _ChkBit = value; }
        }
    }
}
