/*
 * Defines result carriers for asynchronous calls in one pattern: each class hands error, cancel
 * flag and user state to AsyncCompletedEventArgs, keeps the results array as given, and exposes
 * typed getters that cast fixed slots. Result reads slot 0 in every class, and extra getters read
 * slots 1 and 2 in declaration order, so whoever fills the array must follow that order and store
 * the matching types.
 */
namespace FenraTo.DayToDayProxy {
    
    
    /// <summary>
    ///Args
    ///</summary>
    public partial class MenuLevelCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public MenuLevelCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// SessionLimit unboxes slot 1 to int, so that slot must hold a boxed int. A null or a
        /// boxed long there throws instead of returning 0.
        /// </summary>
        public int SessionLimit {
            get {
                return ((int)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class GetFirmMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// This class shares its name with the AddonProxy class but has a different shape: only
        /// Result in slot 0 is read here. An array filled for the AddonProxy version still works,
        /// with its slot 1 simply ignored.
        /// </summary>
        private object[] results;
        public GetFirmMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class bentoclientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public bentoclientDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// POADate is returned as the raw string in slot 1. Nothing here parses it into a date, so
        /// a malformed value is passed on unchanged.
        /// </summary>
        public string POADate {
            get {
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// FinDrCr needs a three-element array. With two elements, Result and POADate still read
        /// while this getter throws IndexOutOfRangeException.
        /// </summary>
        public string FinDrCr {
            get {
                return ((string)(this.results[2]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class beneficiarytoclientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public beneficiarytoclientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class BentoClExpExclCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public BentoClExpExclCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class bentoclimarginformulaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public bentoclimarginformulaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class bentocliformulaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public bentocliformulaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class bentocliinsertCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public bentocliinsertCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// bentocliinsert returns a string in slot 0, unlike the other bento classes here, which
        /// return a Model.clsZipFile.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class AutobentransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public AutobentransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// vXmlFileName is read from slot 1 as a string next to the Model.clsZipFile in slot 0.
        /// Each cast is independent, so a wrong type in one slot breaks only its own getter.
        /// </summary>
        public string vXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
}
