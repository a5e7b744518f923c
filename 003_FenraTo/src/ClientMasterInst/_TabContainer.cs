/*
 * Keeps one shared flag for whether a tab is active, initially false.
 */
namespace FenraTo.ClientMasterInst
{
    public static class _TabContainer
    {
        private static bool _ActiveTab;
        public static bool TabActive
        {
            get { return _ActiveTab; }
            set { _ActiveTab = value; }
        }
    }
}
