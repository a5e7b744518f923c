/*
 * Stores one record number shared by the whole process, starting at zero.
 */
namespace FenraTo.ClientMasterInst
{
    public static class _RecordNo
    {
        private static int _IRecordNo;
        public static int RecNo
        {
            get { return _IRecordNo; }
            set { _IRecordNo = value; }
        }
    }
}
