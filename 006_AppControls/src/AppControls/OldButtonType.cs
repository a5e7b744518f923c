/*
 * Holds a button type together with an enabled flag as a plain mutable pair, with no logic beyond
 * get and set. A new instance starts with ButtonType's default value and false.
 */
namespace AppControls
{
    public class OldButtonType
    {
        private ButtonType _OldBtnType;
        private bool _EnableState;

        public OldButtonType()
        {

        }
        #region "Properties"        
        
        public ButtonType OldBtnType
        {
            get
            {
                return _OldBtnType;
            }
            set
            {
                _OldBtnType = value;
            }
            
        }

        public bool EnableState
        {
            get
            {
                return _EnableState;
            }
            set
            {
                _EnableState = value;
            }
        }
        #endregion

    }
}
