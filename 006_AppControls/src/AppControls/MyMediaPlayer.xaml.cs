using System;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Video player used by 003 (frmIpvDetails, DocumentUploaded as AppControls:MyMediaPlayer).
    /// Written from those callers: they set Source, SourceWithAutoplay and Stop, and clear
    /// mePlayer.Source. The original control is not in the source.
    /// </summary>
    public partial class MyMediaPlayer : UserControl
    {
        public MyMediaPlayer()
        {
            InitializeComponent();
        }

        /// <summary>
        /// A path or URL; null or empty clears the player.
        /// </summary>
        public string Source
        {
            get { return mePlayer.Source == null ? null : mePlayer.Source.OriginalString; }
            set { mePlayer.Source = string.IsNullOrEmpty(value) ? null : new Uri(value, UriKind.RelativeOrAbsolute); }
        }

        /// <summary>
        /// Sets Source and starts playing it.
        /// </summary>
        public string SourceWithAutoplay
        {
            get { return Source; }
            set
            {
                Source = value;
                if (mePlayer.Source != null)
                    mePlayer.Play();
            }
        }

        /// <summary>
        /// Setting true stops the player.
        /// </summary>
        bool _Stop;
        public bool Stop
        {
            get { return _Stop; }
            set
            {
                _Stop = value;
                if (value)
                    mePlayer.Stop();
            }
        }
    }
}
