/*
 * Declares data holders shaped after WPF routed-event types: a selection-change event-args class
 * and, in a second namespace, an event-args class and an event descriptor built only from get/set
 * properties over private fields.
 */
namespace DevExpress.Xpf.Editors.WPFCompatibility {
    
    
    /// <summary>
    /// SLSelectionChangedEventArgs
    /// </summary>
    public class SLSelectionChangedEventArgs : System.EventArgs {
        
        /// <summary>
        /// The event id and both item lists are accepted but not stored, so an instance carries
        /// nothing beyond what EventArgs holds.
        /// </summary>
        public SLSelectionChangedEventArgs(System.Windows.RoutedEvent id, System.Collections.IList removedItems, System.Collections.IList addedItems) {
        }
    }
}

namespace DevExpress.Xpf.Core.WPFCompatibility {
    
    
    /// <summary>
    /// SLRoutedEventArgs
    /// </summary>
    public class SLRoutedEventArgs : System.Windows.RoutedEventArgs {
        private bool _handled;
        private bool _handledInternal;
        private SLRoutedEvent _routedEvent;
        private object _source;
        /// <summary>
        /// Handled, RoutedEvent and Source share their names with RoutedEventArgs members and hide
        /// them. Code that holds the object as RoutedEventArgs reads the WPF values, not these
        /// fields, and nothing keeps the two in step.
        /// </summary>
        public bool Handled {
            get {
                return _handled;
            }
            set {
                _handled = value;
            }
        }
        /// <summary>
        /// Being virtual, this property can be overridden by a subclass; the base version only
        /// reads and writes its own field.
        /// </summary>
        protected virtual bool HandledInternal {
            get {
                return _handledInternal;
            }
            set {
                _handledInternal = value;
            }
        }
        public SLRoutedEvent RoutedEvent {
            get {
                return _routedEvent;
            }
            set {
                _routedEvent = value;
            }
        }
        public object Source {
            get {
                return _source;
            }
            set {
                _source = value;
            }
        }
    }

    /// <summary>
    /// SLRoutedEvent
    /// </summary>
    public class SLRoutedEvent {
        /// <summary>
        /// These fields back the four properties below with no checks, so any combination of
        /// values, nulls included, can be stored.
        /// </summary>
        private System.Type _HandlerType;
        private string _Name;
        private System.Type _OwnerType;
        private System.Windows.RoutingStrategy _RoutingStrategy;
        public System.Type HandlerType {
            get {
                return _HandlerType;
            }
            set {
                _HandlerType = value;
            }
        }
        public string Name {
            get {
                return _Name;
            }
            set {
                _Name = value;
            }
        }
        public System.Type OwnerType {
            get {
                return _OwnerType;
            }
            set {
                _OwnerType = value;
            }
        }
        public System.Windows.RoutingStrategy RoutingStrategy {
            get {
                return _RoutingStrategy;
            }
            set {
                _RoutingStrategy = value;
            }
        }
    }
}
