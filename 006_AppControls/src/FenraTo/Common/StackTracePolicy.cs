/*
 * Same three values and order as AppControls.StackTracePolicy, yet a distinct type.
 */
namespace FenraTo.Common
{
    public enum StackTracePolicy
    {
        OnlyWhenDebuggingOrRunningLocally,
        Always,
        Never
    }
}
