/*
 * Adds to the partial ImportExchange class, which derives from BaseControl, implements
 * IBaseControl, and holds one private boolean field.
 */
using AppControls;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl, IBaseControl
    {
        private bool _isLoaded;
    }
}
