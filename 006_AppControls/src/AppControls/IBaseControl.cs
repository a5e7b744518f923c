using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Control Methods.
    /// Will be implmented by all custom controls.
    /// </summary>
    public interface IBaseControl
    {

        /// <summary>
        /// Gets the Title.
        /// </summary>
        /// <returns>User control Title</returns>
        string GetTitle();

        /// <summary>
        /// Dispose is declared here without IDisposable, so a using statement does not accept an
        /// IBaseControl.
        /// </summary>
        void Dispose();

        /// <summary>
        /// The interface declares only a getter; each implementer decides which control is
        /// returned.
        /// </summary>
        Control DefaultFocusableControl { get; }
    }
}
