/*
 * Declares completion-argument classes for asynchronous operations, one class per operation, each
 * derived from AsyncCompletedEventArgs. Every constructor passes the error, the cancellation flag
 * and the user state to the base class, and it keeps the caller's object[] results by reference.
 * Typed read-only properties then cast fixed positions of that array. Position 0 holds the main
 * result, which is either a Model.clsZipFile or a string. Some classes also read an int count at
 * position 1 and a List<string> RoleButton at position 2, and a few read RoleButton at position 1.
 * No getter checks Error or Cancelled, so the code handling the event decides when the slots are
 * safe to read.
 */
namespace FenraTo.MasterProxy
{
    /// <summary>
    /// Completion arguments whose only exposed payload is a Model.clsZipFile at slot 0 of the
    /// results array. Error, Cancelled and UserState are inherited from the base class.
    /// </summary>
    public class getHolidayDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        /// <summary>
        /// Set once by the constructor and never reassigned. The getters read it by position, so
        /// the order of entries is the only contract between the code that builds the array and the
        /// code that reads these properties.
        /// </summary>
        private object[] results;

        public Model.clsZipFile Result {
            get {
                // This is an explicit reference cast. A null slot yields null, and a slot holding
                // any other type throws InvalidCastException. A null array throws
                // NullReferenceException, and an empty array throws IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array reference as given, without copying it or checking its length. A later
        /// write to the caller's array is therefore visible through Result.
        /// </summary>
        public getHolidayDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same shape as the zip-file variants, except that slot 0 is read as a string.
    /// </summary>
    public class CtclTermMappingUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                // A null in slot 0 yields a null string, not an exception. Only a non-string
                // object there throws InvalidCastException.
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Nothing is validated here, so a malformed results array only fails when Result is first
        /// read, not when the arguments are built.
        /// </summary>
        public CtclTermMappingUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three-slot layout: slot 0 holds the zip payload, slot 1 an int count, and slot 2 a list of
    /// strings exposed as RoleButton. The constructor does not check that three slots exist.
    /// </summary>
    public class getCTCLTerminalLoadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Unboxes slot 1 to int. Unlike the reference casts, a null here throws
        /// NullReferenceException. A boxed long or short throws InvalidCastException, because
        /// unboxing requires the exact boxed type.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }
        /// <summary>
        /// Returns the stored list reference itself, so a caller that adds to or removes from the
        /// returned list changes the object held in the results array.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        /// <summary>
        /// If the array has only one entry, Result still works, but count throws
        /// IndexOutOfRangeException. If it has two entries, RoleButton throws.
        /// </summary>
        public getCTCLTerminalLoadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single zip-file payload at slot 0, with the same layout as
    /// getHolidayDosFileCompletedEventArgs.
    /// </summary>
    public class getClientNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                // This getter runs even when Cancelled is true or Error is set. It then returns
                // whatever the array builder put in slot 0, provided the array exists.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Nothing is computed at construction. Every read of Result repeats the index and the
        /// cast.
        /// </summary>
        public getClientNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String-result variant whose getter matches the one in
    /// CtclTermMappingUpdateCompletedEventArgs. Only the class type distinguishes the two.
    /// </summary>
    public class GetCTCLTerminalOprCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetCTCLTerminalOprCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads only slot 0. A longer array is accepted, and its extra entries are simply not exposed.
    /// </summary>
    public class getWholeCTCLTerminalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getWholeCTCLTerminalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0. No count or RoleButton is read, even if the array carries them.
    /// </summary>
    public class getClientListTableCTCLCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                // Casting does not inspect or unpack the Model.clsZipFile. The caller receives the
                // same instance that was placed in the array.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientListTableCTCLCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single-slot zip payload. The layout matches the other zip-file variants, so consumers tell
    /// these results apart by class type alone.
    /// </summary>
    public class getCTCLDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getCTCLDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same three-slot layout as getCTCLTerminalLoadCompletedEventArgs: zip payload, then int
    /// count, then the RoleButton list.
    /// </summary>
    public class GetNotesPrefixCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Nothing here ties count to the contents of Result; it is whatever int sits in slot 1.
        /// Example: results = { zip, 25, list } gives count 25.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Returns null without error when slot 2 holds null, so code that iterates RoleButton
        /// needs its own null check.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        /// <summary>
        /// The three properties read independent slots, so one bad slot does not prevent reading
        /// the others.
        /// </summary>
        public GetNotesPrefixCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String-result arguments. Only slot 0 is read, and the base-class state carries the error, if
    /// any.
    /// </summary>
    public class SetNotesPrefixCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetNotesPrefixCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getNotesDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                // A clsZipFile subclass stored in slot 0 passes this cast. Any unrelated type
                // throws InvalidCastException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getNotesDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0, read in the same way as the other single-slot zip variants.
    /// </summary>
    public class getSettlementDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getSettlementDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list, in that order.
    /// </summary>
    public class GetRiskProfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Example: results = { zip, null, list } throws NullReferenceException here when unboxing,
        /// while Result and RoleButton still read normally.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        /// <summary>
        /// Keeps the array without copying it, so the same array object can be shared with other
        /// holders.
        /// </summary>
        public GetRiskProfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single zip payload at slot 0.
    /// </summary>
    public class getRiskProfileDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getRiskProfileDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result at slot 0. Failure details live in the inherited Error, not in this string.
    /// </summary>
    public class SetRiskProfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetRiskProfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three-slot layout matching GetRiskProfileCompletedEventArgs.
    /// </summary>
    public class GetbllChqBookLoadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Slot 1 must hold a boxed int exactly. Example: { zip, 12, list } returns 12, but { zip,
        /// 12L, list } throws InvalidCastException.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Index 2 is fixed, so the array must have at least three entries before RoleButton can be
        /// read.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetbllChqBookLoadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getBankNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBankNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class GetChqBookDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetChqBookDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0. Its layout matches the other single-result zip classes.
    /// </summary>
    public class getWholeChequeBookCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getWholeChequeBookCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getBankListTableSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBankListTableSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getChequeDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getChequeDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two-slot layout that differs from the rest: slot 0 holds a string, and RoleButton sits at
    /// slot 1 rather than slot 2.
    /// </summary>
    public class CheckSwBehaviourRoleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Reads index 1, not 2, so copying a getter from a three-slot class into this one
                // would read the wrong slot. Example: { "text", list } returns list, and reading
                // index 2 would throw IndexOutOfRangeException.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public CheckSwBehaviourRoleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots: zip payload at 0 and an int count at 1, with no RoleButton property.
    /// </summary>
    public class GetSotwareBehaviourCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Reads index 1 as int. With a one-entry array this throws IndexOutOfRangeException, even
        /// though Result reads fine.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        public GetSotwareBehaviourCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetSoftwareBehaviourCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetSoftwareBehaviourCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getExchangeSecurityCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExchangeSecurityCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetDerivativeMarketOprCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetDerivativeMarketOprCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class SearchDerivativeMarketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public SearchDerivativeMarketCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class GetBrowseExchangeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetBrowseExchangeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getDerivativeDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDerivativeDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getDerivativeSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDerivativeSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getInstrumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getInstrumentCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetBankMasterLoadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The value is returned as stored, with no range check. A negative or zero count passes
        /// through unchanged.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// A list with zero entries is returned as an empty list, not as null. Only a null slot
        /// yields null.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetBankMasterLoadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetBankMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetBankMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getBankSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBankSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetRTGSBankMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Example: { zip, 0, list } returns 0. The count is not derived from the zip payload.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Returns the list instance stored at slot 2, not a copy.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetRTGSBankMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetRTGSBankMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetRTGSBankMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getRTGSBankDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getRTGSBankDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getRTGSBankSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getRTGSBankSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetPaymentDeterminationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Throws NullReferenceException if slot 1 is null, because unboxing requires a value.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// A slot holding a List of another element type, or an array of strings, throws
        /// InvalidCastException here.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetPaymentDeterminationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetPaymentDeterminationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetPaymentDeterminationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getPaymentDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getPaymentDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getPaymentSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getPaymentSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetInvestorGroupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads slot 1 each time it is called. If the shared array changes, later reads see the
        /// new value.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Index 2 holds the list. Slots 0 and 1 are read by the other two getters.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetInvestorGroupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getInvestorDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getInvestorDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetInvestorGroupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetInvestorGroupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Zip payload at slot 0 only; no count or RoleButton is exposed.
    /// </summary>
    public class GetExcWiseSetupParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetExcWiseSetupParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetExcWiseSetupParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetExcWiseSetupParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two-slot layout: zip payload at 0 and RoleButton at 1, with no count slot between them.
    /// </summary>
    public class GetDistinctValuationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Index 1 here, unlike the three-slot classes. Example: { zip, list } returns
                // list, while an array laid out as { zip, 5, list } would throw
                // InvalidCastException on the boxed int.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public GetDistinctValuationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class UpDelDistinctValuationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpDelDistinctValuationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetExceptionalDealerBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Unboxes slot 1 exactly as the other count getters do.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Slot 2 may be null, which yields null here.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetExceptionalDealerBranchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getBranchCodesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBranchCodesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetExceptionalDealerBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetExceptionalDealerBranchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three slots: zip payload, int count and RoleButton list.
    /// </summary>
    public class GetCorporateCTCLDealerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Needs a boxed int at slot 1. Other numeric types fail to unbox.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// Returns the stored reference, so edits by one reader are visible to any other holder of
        /// the same array.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetCorporateCTCLDealerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getBranchDealerCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBranchDealerCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetCorporateCTCLDealerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetCorporateCTCLDealerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two-slot layout: zip payload at 0 and RoleButton at 1, the same as
    /// GetDistinctValuationCompletedEventArgs.
    /// </summary>
    public class GetFTPrefrenceRiskTempMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Index 1 is correct for this two-slot layout. A three-entry array would make this
                // read the count slot instead.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public GetFTPrefrenceRiskTempMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class SetFTPrefrenceRiskTempMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetFTPrefrenceRiskTempMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0, even though the class is named like a check. No boolean or string
    /// result is exposed.
    /// </summary>
    public class CheckConcateStringCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public CheckConcateStringCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDocumentCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class GetClientListTableAccountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetClientListTableAccountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots, with the count exposed as vCount rather than count. The positions are
    /// unchanged: 0 zip, 1 int, 2 list.
    /// </summary>
    public class GetDebarredEntityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The name differs from the other count getters, but the behaviour does not: slot 1 is
        /// unboxed to int.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetDebarredEntityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class UpdateDebarredEntityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateDebarredEntityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getDebarredAccCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDebarredAccCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three slots, with the count exposed as TotalCount. Example: { zip, 340, list } gives
    /// TotalCount 340 whatever the size of the zip payload.
    /// </summary>
    public class getClientsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Unboxes slot 1. A null slot throws NullReferenceException, not zero.
        /// </summary>
        public int TotalCount {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// RoleButton at slot 2, matching the other three-slot classes.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public getClientsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getClientBankDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientBankDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class UpdateClientBankDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateClientBankDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only. It is separate from GetBankMasterLoadCompletedEventArgs, which
    /// also exposes count and RoleButton.
    /// </summary>
    public class getBankMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBankMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots, with the count named vCount as in GetDebarredEntityCompletedEventArgs.
    /// </summary>
    public class GetDpMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads slot 1 as int, with the same unboxing rules as the other count getters.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetDpMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String payload at slot 0 only.
    /// </summary>
    public class UpdateDpMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateDpMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class getDpAccCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDpAccCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Zip payload at slot 0 only.
    /// </summary>
    public class GetDpLookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// As with every class here, the array is stored unchecked, and any problem with it appears
        /// only when Result is read.
        /// </summary>
        public GetDpLookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
