/*
 * Gives bindable models change notification: a property setter hands its backing field to
 * SetValue, which stores the value and raises PropertyChanged with the setter's name, filled in
 * through CallerMemberName.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>Base of the bindable models: raises PropertyChanged when SetValue changes a value.</summary>
    [DataContract]
    public abstract class ModelBase<T> : INotifyPropertyChanged where T : ModelBase<T>
    {
        public event PropertyChangedEventHandler PropertyChanged;

        protected void SetValue<TValue>(ref TValue field, TValue value, [CallerMemberName] string propertyName = null)
        {
            // An equal value returns before storing, so setting a property to its current value
            // raises no event.
            if (EqualityComparer<TValue>.Default.Equals(field, value))
                return;
            field = value;
            OnPropertyChanged(propertyName);
        }

        protected void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
