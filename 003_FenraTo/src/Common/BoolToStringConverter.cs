/*
 * Specializes the shared boolean-to-value converter so it produces strings.
 */
namespace FenraTo.Common
{
    public class BoolToStringConverter : AppControls.BoolToValueConverter<string>
    {
    }
}
