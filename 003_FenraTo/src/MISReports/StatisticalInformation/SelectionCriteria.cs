/*
 * Holds one selectable criterion: a text value and a flag for whether it is chosen, each kept in a
 * private field behind a plain property.
 */
namespace FenraTo.MISReports.StatisticalInformation
{
    public class SelectionCriteria
    {
        private bool _isSelected;
        private string _criteria;

        public bool isSelected
        {
            get { return _isSelected; }
            set { _isSelected = value; }
        }

        public string criteria
        {
            get { return _criteria; }
            set { _criteria = value; }
        }

        public SelectionCriteria()
        {
        }
    }
}
