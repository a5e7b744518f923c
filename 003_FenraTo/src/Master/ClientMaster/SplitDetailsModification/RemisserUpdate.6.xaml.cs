using AppControls;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class RemisserUpdate : BaseControl, IBaseControl
    {
    }
}
