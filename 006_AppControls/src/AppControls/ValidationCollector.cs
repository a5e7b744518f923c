/*
 * An observable collection of ValidationSettings that adds no members.
 */
using System.Collections.ObjectModel;

namespace AppControls
{
    public class ValidationCollector : ObservableCollection<ValidationSettings>
    {
        public ValidationCollector()
        {

        }
    }
}
