/*
 * Argument classes for form state changes and menu selection. FormStateChangedArgs reads both
 * states from the Operations object it holds.
 */
using System;

namespace AppControls
{
    public class FormStateChangedArgs : System.EventArgs
    {
        public FormStateChangedArgs(Operations vOperations)
        {
            CRUDControl = vOperations;
        }

        private Operations _crudControl;
        public Operations CRUDControl { get => _crudControl; set => _crudControl = value; }
        /// <summary>
        /// Read live from CRUDControl on each access, so it shows the current state, not the one at
        /// construction; a null CRUDControl throws.
        /// </summary>
        public FormStates CurrentFormState { get { return _crudControl.CurrFormState; } }
        public FormStates PreviousFormState { get { return _crudControl.OldFormState; } }
    }

    public class MenuSelectedEventArgs : System.EventArgs
    {
        public MenuSelectedEventArgs(object vObject)
        {
            SelectedMenu = vObject;
        }
        private object _selectedMenu;

        public object SelectedMenu { get => _selectedMenu; set => _selectedMenu = value; }
    }
}
