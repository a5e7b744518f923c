/*
 * Subclasses the DevExpress backstage button item without adding or changing any behavior.
 */
using DevExpress.Xpf.Ribbon;

namespace AppControls
{
    public class BackStageTabButton : BackstageButtonItem
    {
    }
}
