/*
 * Wraps the outcome of asynchronous service operations in objects derived from
 * AsyncCompletedEventArgs, with one type per operation. Each constructor passes the error, the
 * cancellation flag and the user state to the base class, and keeps the raw object array of return
 * values. The typed properties cast fixed slots of that array on every read. Slot 0 always backs
 * Result, which is a Model.clsZipFile, a string or a list of clsZipFile. A few types also expose
 * later slots as extra outputs. No type copies or validates the array, so whoever builds it
 * decides whether each slot holds a value of the expected type.
 */
namespace FenraTo.MasterProxy {
    /// <summary>
    /// Carries the outcome of getGenOptII. Result reads slot 0 of the stored array and casts it to
    /// Model.clsZipFile on each access, with no caching. Two reads therefore return whatever the
    /// slot holds at that moment.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGenOptIICompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the raw return values in slot order. Only the constructor assigns this field. The
        /// array is kept by reference, so changes the caller later makes to the same array show
        /// through Result.
        /// </summary>
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // A null element casts to null without error, and an element of another type
                // throws InvalidCastException. If the array itself is null, this line throws
                // NullReferenceException. An empty array throws IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Error, cancelled and userState go to AsyncCompletedEventArgs, which exposes them as
        /// Error, Cancelled and UserState. Result is read from the array alone, so a handler should
        /// test Error and Cancelled before reading it.
        /// </summary>
        public getGenOptIICompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same layout as the other clsZipFile wrappers: one value at index 0. The base class keeps
    /// userState as given, so a caller that starts several getGenOptIII calls can match each
    /// completion to its request through UserState.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGenOptIIICompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array without checking its length. A one-element array such as { zip } is
        /// enough for Result, and any extra elements are ignored.
        /// </summary>
        public getGenOptIIICompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Result returns the clsZipFile at index 0 by reference, so the handler receives the same
    /// object the array holds, not a copy. Edits to that object are visible to anyone else holding
    /// the array.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGenOptIVCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Nothing here ties results to error or cancelled. An args object can carry both an
        /// exception and a filled array, and Result still returns slot 0.
        /// </summary>
        public getGenOptIVCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Typed view over the getGenOptV reply. The getter casts rather than converts, so a slot
    /// holding a string instead of a clsZipFile fails when Result is read, not when the object is
    /// built.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGenOptVCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Construction cannot fail on bad data because it only stores a reference. Problems with
        /// the array surface on the first Result read.
        /// </summary>
        public getGenOptVCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Result for getGenOptVI. The cast passes a null element straight through, so the handler must
    /// test Result for null before dereferencing it.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGenOptVICompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeping the whole array, rather than unpacking it here, lets each property pick its own
        /// slot by index when read.
        /// </summary>
        public getGenOptVICompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps the getReferenceDetails reply. For example, results = { zipA } gives Result == zipA,
    /// results = { null } gives null, and results = { } throws IndexOutOfRangeException on the
    /// first read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getReferenceDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Handing the three status values to the base class gives every type here the same Error,
        /// Cancelled and UserState properties, so handlers check status the same way for each
        /// operation.
        /// </summary>
        public getReferenceDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data for getSearchMasterDetail, with a single clsZipFile at index 0. The property
    /// has no setter, so the only way to change what it returns is to change the array that was
    /// passed in.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSearchMasterDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                // Evaluated anew on each access. Each read repeats the index and the cast, so a
                // change to slot 0 made between reads is reflected at once.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
         public getSearchMasterDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// ClientMasterUpdate returns a plain string from slot 0 instead of a clsZipFile. An element
    /// that is neither a string nor null, such as a boxed int, makes the getter throw
    /// InvalidCastException.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ClientMasterUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result
        {
            get
            {
                // No ToString or formatting is applied, so a null element stays null rather than
                // becoming an empty string.
                return ((string)(this.results[0]));
            }
        }
        public ClientMasterUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Carries the getKRADetailsI reply as a clsZipFile at index 0. It is a separate type from
    /// getKRADetailsIICompletedEventArgs even though both read the same slot, so each completion
    /// needs a handler typed for its own args.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getKRADetailsICompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
         /// <summary>
         /// The array reference becomes the only state this type adds to the base class fields.
         /// </summary>
         public getKRADetailsICompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps the getBrokCodeMaster result. Because it keeps an object array rather than a typed
    /// field, the type check for slot 0 happens through the cast on every read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBrokCodeMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The base constructor runs before this assignment, so Error, Cancelled and UserState are
        /// set before the array is stored.
        /// </summary>
        public getBrokCodeMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// getKRADetailsII reply: slot 0 cast to clsZipFile. An array with more than one element is
    /// accepted, but only the first element is reachable through this type.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getKRADetailsIICompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results unchanged. A handler that needs the other slots has no typed access to
        /// them here.
        /// </summary>
        public getKRADetailsIICompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getBankandDpDetails. Result gives back the clsZipFile stored at slot 0, and a null
    /// slot becomes a null Result without any exception.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBankandDpDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Passes userState through untouched, whatever object the caller supplied, including null.
        /// </summary>
        public getBankandDpDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Result of getInstitutionParameterDetails, read from index 0. As with the other single-output
    /// types, a wrong element type is reported only when Result is read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getInstitutionParameterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Only the reference is kept, so building the object costs the same regardless of array
        /// size.
        /// </summary>
        public getInstitutionParameterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two outputs: Result from slot 0 as clsZipFile and tcClientName from slot 1 as string. For
    /// example, results = { zip } makes Result work, but tcClientName throws
    /// IndexOutOfRangeException because slot 1 does not exist.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getMinorCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads slot 1 independently of Result. Slot order is the contract: swapping the two
        /// values in the array makes both casts throw, because a clsZipFile is not a string and a
        /// string cannot be cast to clsZipFile.
        /// </summary>
        public string tcClientName
        {
            get
            {
                return ((string)(this.results[1]));
            }
        }
          /// <summary>
          /// One array backs both properties, and nothing splits or checks it at this point.
          /// </summary>
          public getMinorCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getBrokerageIDetails, with slot 0 as the clsZipFile result. The getter has no side
    /// effects, so reading it repeatedly is harmless.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBrokerageIDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Whatever array is passed, including null, is stored without complaint. A null array is
        /// noticed only on the first Result access.
        /// </summary>
        public getBrokerageIDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBrokerageIIDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Error, cancelled and userState are not stored here again; they live only in the base
        /// class.
        /// </summary>
        public getBrokerageIIDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getBrokerageIIIDetails. Result casts slot 0, so { zipC } yields zipC and { "text" }
    /// throws InvalidCastException.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBrokerageIIIDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the reference as received.
        /// </summary>
        public getBrokerageIIIDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion values for getSmsUserDefineDetails. Result is the clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSmsUserDefineDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// No defensive copy is taken: the array the caller passes is the array Result reads from.
        /// </summary>
        public getSmsUserDefineDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getOtherDetails. This type differs from getOtherDetailsMasterCompletedEventArgs
    /// further down, although both read slot 0 as clsZipFile.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getOtherDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results for the Result getter.
        /// </summary>
        public getOtherDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getBillingDetails. Result performs a reference cast only, with no conversion or
    /// deserialisation, so slot 0 must already be a clsZipFile or null.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBillingDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// The base class records error and cancellation; this constructor adds only the array.
        /// </summary>
        public getBillingDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getRemissierDetails with one clsZipFile output at slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getRemissierDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Accepts any array. Extra slots beyond index 0 are stored but not exposed.
        /// </summary>
        public getRemissierDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Result holder for getExtraDetails. Reading Result on an args object whose array is null
    /// throws NullReferenceException, so a handler that may see failures reads Error first.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getExtraDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array that the Result getter reads.
        /// </summary>
        public getExtraDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getSegmentProductDetails. Slot 0 is returned as a clsZipFile, and null passes through
    /// as null.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSegmentProductDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
         /// <summary>
         /// The reference is kept unchanged for later reads.
         /// </summary>
         public getSegmentProductDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data for getMasterDetails, with a single clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Only the constructor sets results, so after construction the field points to the same
        /// array for the object's whole life.
        /// </summary>
        public getMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getBenMasterDetails. Result is slot 0 cast to clsZipFile, with the same null and
    /// wrong-type outcomes as the other single-output wrappers.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getBenMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Passes the status values up and keeps the array.
        /// </summary>
        public getBenMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getSubBrokerDetails. This is a distinct type from getSubBrokMasterDetail and
    /// getSubBrokFillMaster below, each reading its own slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSubBrokerDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results.
        /// </summary>
        public getSubBrokerDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getGroupMasterDetail with one clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGroupMasterDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps the array by reference, so later edits by the caller are visible through Result.
        /// </summary>
        public getGroupMasterDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion holder for getGroupingDetails. Result casts slot 0 each time it is read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getGroupingDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array without validation.
        /// </summary>
        public getGroupingDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getOtherDetailsMaster. The clsZipFile at slot 0 is returned as the same instance held
    /// in the array.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getOtherDetailsMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps results for the getter.
        /// </summary>
        public getOtherDetailsMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getFirmBehaviour. Result reads index 0, and a too-short array throws
    /// IndexOutOfRangeException on access.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFirmBehaviourCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the reference; the base class handles error, cancellation and state.
        /// </summary>
        public getFirmBehaviourCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getLabelidentifier with a single clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getLabelidentifierCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results as given.
        /// </summary>
        public getLabelidentifierCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data for getEditRec. Result is slot 0 cast to clsZipFile.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getEditRecCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The constructor does no work beyond storing the array, so it cannot throw on content.
        /// </summary>
        public getEditRecCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps DematMasterCheck. Despite the check in the operation name, the reply here is a
    /// clsZipFile in slot 0, not a bool or string.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DematMasterCheckCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results.
        /// </summary>
        public DematMasterCheckCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getDuplicateClient, with a clsZipFile at index 0 read on demand.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDuplicateClientCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps the array reference for Result.
        /// </summary>
        public getDuplicateClientCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getDuplicatePanCard. Same single-slot read as getDuplicateClient and
    /// getDuplicateTerminal, each in its own type.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDuplicatePanCardCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results unchanged.
        /// </summary>
        public getDuplicatePanCardCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion values for getDuplicateTerminal, with Result at slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getDuplicateTerminalCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array.
        /// </summary>
        public getDuplicateTerminalCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getJointHolderDetails. Result is the clsZipFile in slot 0, or null when that slot is
    /// null.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getJointHolderDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps results by reference.
        /// </summary>
        public getJointHolderDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getClientCodeTermcode, with one clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientCodeTermcodeCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results for later reads.
        /// </summary>
        public getClientCodeTermcodeCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getFatcaDetails. Slot 0 is cast to clsZipFile each time Result is read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getFatcaDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array without checks.
        /// </summary>
        public getFatcaDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data for GetScanImage. Result is a clsZipFile from slot 0, the same shape as
    /// GetScanUploadImage and GetScanImageDetails.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetScanImageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps the array reference.
        /// </summary>
        public GetScanImageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getCentralKycDetails with a single clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getCentralKycDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public getCentralKycDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply holder for getScanUploadMasterDetails. Result reads slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getScanUploadMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps results for the getter.
        /// </summary>
        public getScanUploadMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// UdateScanUpload returns a string in slot 0. A null element gives a null Result, and a
    /// non-string element throws InvalidCastException when read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class UdateScanUploadCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results; the name is used as it stands in the type.
        /// </summary>
        public UdateScanUploadCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps GetScanUploadImage, with a clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetScanUploadImageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array.
        /// </summary>
        public GetScanUploadImageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion values for GetScanImageDetails, read from slot 0 as clsZipFile.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetScanImageDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps the reference.
        /// </summary>
        public GetScanImageDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getSubBrokMasterDetail with one clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSubBrokMasterDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public getSubBrokMasterDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getSubBrokFillMaster. Result casts slot 0 to clsZipFile on each read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getSubBrokFillMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps results.
        /// </summary>
        public getSubBrokFillMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// GetSubBrokVariation yields a string from slot 0 rather than a clsZipFile. The cast does not
    /// convert, so a boxed number in that slot throws.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetSubBrokVariationCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array.
        /// </summary>
        public GetSubBrokVariationCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps GetGlobalSelectionDetails with a single clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetGlobalSelectionDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public GetGlobalSelectionDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Result is a List of clsZipFile taken from slot 0. A clsZipFile array or a single clsZipFile
    /// in that slot fails the cast with InvalidCastException, because the runtime object must be a
    /// List&lt;Model.clsZipFile&gt;.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetMarginDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public System.Collections.Generic.List<Model.clsZipFile> Result
        {
            get
            {
                // Returns the stored list instance itself, so adding or removing entries through
                // Result changes the list inside the array as well.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array holding the list.
        /// </summary>
        public GetMarginDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// InsertMarginDetails returns a string in slot 0, read through a direct cast.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class InsertMarginDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results.
        /// </summary>
        public InsertMarginDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps GetPeriodicity with a clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetPeriodicityCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps the reference.
        /// </summary>
        public GetPeriodicityCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// QuickSaveMarginDetails returns a string from slot 0. A null slot gives a null string, not an
    /// empty one.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class QuickSaveMarginDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results.
        /// </summary>
        public QuickSaveMarginDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two outputs: Result from slot 0 and RoleButton, a List of string, from slot 1. For example,
    /// results = { zip, new List&lt;string&gt; { "a", "b" } } gives RoleButton.Count == 2, and a
    /// null slot 1 gives a null list.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getRegionalDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads slot 1 and returns the stored list itself, so changes made through RoleButton are
        /// visible to any other holder of the array.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        /// <summary>
        /// One array backs both properties, so it needs at least two elements before RoleButton can
        /// be read.
        /// </summary>
        public getRegionalDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same two-slot shape as getRegionalDetails: a clsZipFile at 0 and a List of string at 1. The
    /// two remain separate types.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetZonalCodeCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// With results = { zip }, reading RoleButton throws IndexOutOfRangeException even though
        /// Result works.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        /// <summary>
        /// Stores results for both getters.
        /// </summary>
        public GetZonalCodeCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// ExProcRegionalMast returns a string in slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ExProcRegionalMastCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array.
        /// </summary>
        public ExProcRegionalMastCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps get2or3dpdetails with one clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class get2or3dpdetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps results by reference.
        /// </summary>
        public get2or3dpdetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// WMSUpdateData yields a string from slot 0 through a direct cast.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class WMSUpdateDataCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public WMSUpdateDataCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getWMSClientlisttable, with a clsZipFile at slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getWMSClientlisttableCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array.
        /// </summary>
        public getWMSClientlisttableCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getClientView. This is a separate type from getClientDetailView below, though both
    /// read slot 0 as clsZipFile.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
          /// <summary>
          /// Keeps results.
          /// </summary>
          public getClientViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data for getClientDetailView, with one clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getClientDetailViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array reference.
        /// </summary>
        public getClientDetailViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Like GetMarginDetails, Result here is a List of clsZipFile at slot 0. An empty list is a
    /// valid value with Count 0, distinct from a null slot, which gives null.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getPreferenceDataCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public System.Collections.Generic.List<Model.clsZipFile> Result
        {
            get
            {
                // Hands back the list that lives in the array, not a copy.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public getPreferenceDataCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// InsertPreferenceDetails returns a string in slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class InsertPreferenceDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array.
        /// </summary>
        public InsertPreferenceDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getInstrumentData with a clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getInstrumentDataCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps results.
        /// </summary>
        public getInstrumentDataCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for GetRelifrontendpref. Result is slot 0 cast to clsZipFile.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class GetRelifrontendprefCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array.
        /// </summary>
        public GetRelifrontendprefCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getExchRule with a single clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getExchRuleCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public getExchRuleCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Updatefrontndpref returns a string from slot 0. A boxed non-string value there throws
    /// InvalidCastException on read.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class UpdatefrontndprefCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps results.
        /// </summary>
        public UpdatefrontndprefCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps ExportFrontendpref. Result is the clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ExportFrontendprefCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores the array.
        /// </summary>
        public ExportFrontendprefCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reply for getScripexbooktype, with one clsZipFile output at slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getScripexbooktypeCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public getScripexbooktypeCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three outputs: clsZipFile at slot 0, int at slot 1 and List of string at slot 2. For
    /// example, results = { zip, 12, list } gives Result == zip, Count == 12 and RoleButton ==
    /// list.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getScripCodedetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The int cast unboxes, so slot 1 must hold a boxed Int32. A boxed 7 gives 7, a boxed long
        /// 7L throws InvalidCastException, and null throws NullReferenceException rather than
        /// returning 0.
        /// </summary>
        public int Count
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Index 2 needs a three-element array. With results = { zip, 3 }, this getter throws
        /// IndexOutOfRangeException while Result and Count still work.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        /// <summary>
        /// One array feeds all three getters, so element order must match exactly.
        /// </summary>
        public getScripCodedetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps ScripSearch with a clsZipFile at index 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ScripSearchCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores results.
        /// </summary>
        public ScripSearchCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Scripexbooktypeadd returns a string in slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ScripexbooktypeaddCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps the array.
        /// </summary>
        public ScripexbooktypeaddCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two outputs: a clsZipFile at slot 0 and a List of string at slot 1, the same layout as
    /// getRegionalDetails.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getReciptExsitingDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Returns the list at slot 1 as stored. A null there gives null, and a missing slot throws
        /// IndexOutOfRangeException.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        /// <summary>
        /// Stores results for both properties.
        /// </summary>
        public getReciptExsitingDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// InsertUpdateReceipt returns a string from slot 0.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class InsertUpdateReceiptCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
         /// <summary>
         /// Stores the array.
         /// </summary>
         public InsertUpdateReceiptCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps getExchangesBranch with one clsZipFile output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class getExchangesBranchCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Keeps results.
        /// </summary>
        public getExchangesBranchCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// SetBeneFiciaryIDMap returns a string in slot 0, read through a direct cast with the same
    /// null and wrong-type outcomes as the other string results.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class SetBeneFiciaryIDMapCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Stores results as given, completing the set of wrappers.
        /// </summary>
        public SetBeneFiciaryIDMapCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
