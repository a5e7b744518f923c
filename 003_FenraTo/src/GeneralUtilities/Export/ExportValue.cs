/*
 * Holds one string value, read and written through a plain property over a private backing field.
 */
namespace FenraTo.GeneralUtilities.Export
{
    public class ExportValue
    {
        private string exportValue;

        public string exportvalue
        {
            get { return exportValue; }
            set { exportValue = value; }
        }

        public ExportValue()
        {
        }
    }
}
