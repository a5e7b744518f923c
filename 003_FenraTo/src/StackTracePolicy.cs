/*
 * Policy values implicitly numbered 0 to 2 in declaration order.
 */
namespace FenraTo
{
    public enum StackTracePolicy
    {
        /// <summary>
        /// As the first member, this is the enum's default value.
        /// </summary>
        OnlyWhenDebuggingOrRunningLocally,
        Always,
        Never
    }
}
