/*
 * Three values; OnlyWhenDebuggingOrRunningLocally is zero, so it is the default.
 */
namespace AppControls
{
    public enum StackTracePolicy
    {
        OnlyWhenDebuggingOrRunningLocally,
        Always,
        Never
    }
}
