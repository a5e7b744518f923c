/*
 * Keeps a CRUD state string and a save flag as static values shared across the process. They start
 * as null and false until set.
 */
using Model;

namespace FenraTo.ClientMasterInst
{
    public static class UserAction
    {
        private static string _CrudState;
        public static string CrudState
        {
            get { return _CrudState; }
            set { _CrudState = value; }
        }

        private static bool _SaveFlag;
        public static bool SaveFlag
        {
            get { return _SaveFlag; }
            set { _SaveFlag = value; }
        }
    }
}
