/*
 * Three values; Hours is zero, so an unset field holds Hours.
 */
namespace AppControls
{
    public enum TimerType
    {
        Hours,
        Minutes,
        Seconds
    }
}
