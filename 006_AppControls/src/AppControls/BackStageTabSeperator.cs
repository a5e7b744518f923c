/*
 * Subclasses the DevExpress backstage separator item without adding or changing any behavior.
 */
using DevExpress.Xpf.Ribbon;

namespace AppControls
{
    public class BackStageTabSeperator : BackstageSeparatorItem
    {
    }
}
