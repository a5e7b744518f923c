/*
 * Event-argument types that hand the outputs of asynchronous operations to their completion
 * handlers, in two namespaces that follow one pattern. Every type passes the error, cancellation
 * flag and user state straight to AsyncCompletedEventArgs and keeps the whole output set as a
 * single object array. Each property casts one fixed slot of that array: slot 0 is always Result,
 * and any later slots carry further outputs in a set order. Nothing is checked when the object is
 * built, so a short array or a wrongly typed slot only shows up when that property is read.
 */
namespace FenraTo.ServiceReference1 {
    
    
    /// <summary>
    /// Two-slot layout, both strings: Result in slot 0, p_Error in slot 1.
    /// </summary>
    public class DeleteLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the caller's array by reference, so the array is shared rather than copied, and
        /// later writes to it are visible through the properties.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Error, cancellation and user state go to the base unchanged; the array is stored as
        /// given, and a null array is accepted here but fails on the first property read.
        /// </summary>
        public DeleteLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The string cast lets a null slot through as null, while any non-string object in slot 0
        /// throws InvalidCastException on read.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The getter does not consult Error or Cancelled, so a handler tests those first and then
        /// reads this slot; an array of length 1 makes this getter throw IndexOutOfRangeException.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Mixed layout: a Model.clsZipFile in slot 0 and a string in slot 1.
    /// </summary>
    public class RestoreLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public RestoreLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A reference-type cast, so a null slot yields null and the handler must check for it
        /// before using the file object.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1, the same position as p_Error in the string-only types above.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Same two-slot layout as RestoreLayoutCompletedEventArgs: zip file first, string second.
    /// </summary>
    public class LD_GetNorkomMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_GetNorkomMastCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 cast to Model.clsZipFile; a slot holding any other type throws
        /// InvalidCastException here, not at construction.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two slots like the types above, but the string in slot 1 is exposed as P_Msg instead of
    /// p_Error.
    /// </summary>
    public class LD_NorkomExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_NorkomExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Same slot index as the p_Error properties elsewhere; only the property name differs.
        /// </summary>
        public string P_Msg {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Zip file in slot 0, string in slot 1; nothing beyond index 1 is read, so longer arrays are
    /// accepted and their extra elements ignored.
    /// </summary>
    public class AccruedrealizedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AccruedrealizedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Layout identical to the neighbouring two-slot zip-file types, so handlers for either can
    /// share reading code.
    /// </summary>
    public class LD_PSGLInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_PSGLInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Cast happens on every read; two reads of the same slot return the same object reference.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Same two-slot layout as LD_PSGLInterfaceCompletedEventArgs.
    /// </summary>
    public class LD_AutoPSGLInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_AutoPSGLInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single-slot type: only Result is read, and a one-element array is enough.
    /// </summary>
    public class fnZipDataParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public fnZipDataParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Any elements past index 0 are never touched.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single zip-file slot, matching fnZipDataParamCompletedEventArgs.
    /// </summary>
    public class fnZipDataPathCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public fnZipDataPathCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two string slots, with the second exposed as p_msg in lower case.
    /// </summary>
    public class AutoCashBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AutoCashBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A null slot 0 gives a null string, so empty output and missing output look the same only
        /// if the array holds null.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_msg {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two string slots: Result then p_Error.
    /// </summary>
    public class LD_PayrequestSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_PayrequestSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// One string slot; unlike LD_PayrequestSaveCompletedEventArgs there is no second property.
    /// </summary>
    public class LD_SavePayrequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_SavePayrequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// One string slot read through Result.
    /// </summary>
    public class LD_Save_ProcessReqCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_Save_ProcessReqCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Three slots in the order zip file, string, zip file, so the second file sits at index 2,
    /// after the string.
    /// </summary>
    public class LD_PositionFileExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_PositionFileExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 is the string between the two zip files.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Reads index 2; a two-element array makes this getter throw IndexOutOfRangeException even
        /// though Result and p_Error still work.
        /// </summary>
        public Model.clsZipFile toGridVal {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Zip file plus string, the same shape as the other audit types that follow.
    /// </summary>
    public class AuditmenuCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AuditmenuCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 as Model.clsZipFile; null passes through the cast.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }

    }
    
    /// <summary>
    /// Same two-slot shape as AuditmenuCompletedEventArgs.
    /// </summary>
    public class AuditdatabaseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AuditdatabaseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }

    }
    
    /// <summary>
    /// Same two-slot shape as the other audit types.
    /// </summary>
    public class AuditBranchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AuditBranchMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }

    }
    
    /// <summary>
    /// Zip file in slot 0, string in slot 1.
    /// </summary>
    public class LD_ClientinactiveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_ClientinactiveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Zip file in slot 0, string in slot 1; reading p_Error needs an array of at least two
    /// elements.
    /// </summary>
    public class LD_TradingStatisticsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_TradingStatisticsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Eleven-slot layout: zip files in slots 0 to 2, then p_Error at 3 and seven more strings at 4
    /// to 10; tcMalphodoExpFile reads index 10, so the array must have at least 11 elements for
    /// every property to work.
    /// </summary>
    public class MalphodoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MalphodoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0, the first of three consecutive zip-file slots.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1, between Result and GridData.
        /// </summary>
        public Model.clsZipFile ExportFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Slot 2, the last zip-file slot before the strings begin.
        /// </summary>
        public Model.clsZipFile GridData {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        /// <summary>
        /// The string at index 3 sits after the three files, not at index 1 as in the two-slot
        /// types.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[3]));
            }
        }

        /// <summary>
        /// Index 4, the first of the seven trailing string slots.
        /// </summary>
        public string tcCashpayindate {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        /// <summary>
        /// Index 5.
        /// </summary>
        public string tcFopayindate {
            get {
                return ((string)(this.results[5]));
            }
        }
        
        /// <summary>
        /// Index 6.
        /// </summary>
        public string tcSebiageingdate {
            get {
                return ((string)(this.results[6]));
            }
        }
        
        /// <summary>
        /// Index 7; the Malphodo-suffixed strings occupy 7 to 9 in the same order as the unsuffixed
        /// ones at 4 to 6, but with the first two swapped.
        /// </summary>
        public string tcSebiageingdateMalphodo {
            get {
                return ((string)(this.results[7]));
            }
        }
        
        /// <summary>
        /// Index 8.
        /// </summary>
        public string tcCashpayindateMalphodo {
            get {
                return ((string)(this.results[8]));
            }
        }
        
        /// <summary>
        /// Index 9.
        /// </summary>
        public string tcFopayindateMalphodo {
            get {
                return ((string)(this.results[9]));
            }
        }
        
        /// <summary>
        /// Index 10, the highest slot this type reads; an array of 10 elements makes only this
        /// getter throw.
        /// </summary>
        public string tcMalphodoExpFile {
            get {
                return ((string)(this.results[10]));
            }
        }
    }
    
    /// <summary>
    /// Same eleven-slot layout as MalphodoCompletedEventArgs, property for property and index for
    /// index, so the same handler logic can read either.
    /// </summary>
    public class getDebtCredtAnalysisCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDebtCredtAnalysisCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 of the eleven.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile ExportFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public Model.clsZipFile GridData {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3, after the three zip-file slots.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[3]));
            }
        }

        /// <summary>
        /// Indices 4 to 10 hold strings in the same order as in MalphodoCompletedEventArgs.
        /// </summary>
        public string tcCashpayindate {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        public string tcFopayindate {
            get {
                return ((string)(this.results[5]));
            }
        }
        
        public string tcSebiageingdate {
            get {
                return ((string)(this.results[6]));
            }
        }
        
        public string tcSebiageingdateMalphodo {
            get {
                return ((string)(this.results[7]));
            }
        }
        
        public string tcCashpayindateMalphodo {
            get {
                return ((string)(this.results[8]));
            }
        }
        
        public string tcFopayindateMalphodo {
            get {
                return ((string)(this.results[9]));
            }
        }
        
        /// <summary>
        /// Index 10; needs an array of length 11.
        /// </summary>
        public string tcMalphodoExpFile {
            get {
                return ((string)(this.results[10]));
            }
        }
    }
    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class SebiblocknewpurchaseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SebiblocknewpurchaseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two string slots: Result then p_Error.
    /// </summary>
    public class LD_MarginFundingSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_MarginFundingSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Three slots: zip file, string, zip file, the same order as
    /// LD_PositionFileExportCompletedEventArgs.
    /// </summary>
    public class LD_MarginFundingriskfactorCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_MarginFundingriskfactorCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1, the string between the two files.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2; fails with IndexOutOfRangeException on a two-element array.
        /// </summary>
        public Model.clsZipFile ExpFileDet {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class LD_MarginFundingriskfactorExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_MarginFundingriskfactorExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Zip file and string.
    /// </summary>
    public class LD_MarginFundingBreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_MarginFundingBreakupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Zip file and string, with the string exposed as P_Error in upper case.
    /// </summary>
    public class LD_AutoSchedulerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_AutoSchedulerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string P_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single slot holding a boxed DateTime, the only value of that type in this file.
    /// </summary>
    public class GetCorrectDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCorrectDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unboxing a null slot throws NullReferenceException instead of giving a default date, and
        /// a slot boxed as any other type throws InvalidCastException; each read returns a fresh
        /// copy of the value.
        /// </summary>
        public System.DateTime Result {
            get {
                return ((System.DateTime)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Two string slots: Result then p_Error.
    /// </summary>
    public class LD_DebtCrdtSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_DebtCrdtSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two-slot version: zip file and string. A type with the same name in the SystemSupportProxy
    /// namespace below has four slots, so code importing both namespaces must qualify the name.
    /// </summary>
    public class getSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 as Model.clsZipFile.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Zip file and string.
    /// </summary>
    public class getsetupparametersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getsetupparametersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single slot holding a list of strings.
    /// </summary>
    public class LD_SetJob_CollCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_SetJob_CollCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Returns the list object held in the array, not a copy, so changes a handler makes to it
        /// are seen by anyone else reading the same event arguments.
        /// </summary>
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single string slot.
    /// </summary>
    public class LD_SetJobCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_SetJobCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Two string slots: Result at 0 and FOPayindate at 1.
    /// </summary>
    public class GetDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1; there is no p_Error slot in this type.
        /// </summary>
        public string FOPayindate {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
}

namespace FenraTo.SystemSupportProxy {
    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class getFirmLvlSecDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFirmLvlSecDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Single zip-file slot, same shape as getFirmLvlSecDetailsCompletedEventArgs.
    /// </summary>
    public class getFirmrightsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFirmrightsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Single string slot.
    /// </summary>
    public class FirmLvlSecuritySaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public FirmLvlSecuritySaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A null slot gives a null string; a non-string slot throws InvalidCastException.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }






    
    /// <summary>
    /// Single string slot, like the two Update types that follow.
    /// </summary>
    public class UpdateUserBranchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateUserBranchMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single string slot.
    /// </summary>
    public class UpdateIeuserMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateIeuserMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single string slot.
    /// </summary>
    public class UpdateIeSubBranchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateIeSubBranchMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }





    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class GetClMktRateImportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClMktRateImportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two slots: a zip file, then a list of Model.SampleFiles.
    /// </summary>
    public class getSettlementmaster_RBIRefCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementmaster_RBIRefCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The list reference from slot 1 is returned as stored; a null slot yields null rather
        /// than an empty list.
        /// </summary>
        public System.Collections.Generic.List<Model.SampleFiles> loSampleFile {
            get {
                return ((System.Collections.Generic.List<Model.SampleFiles>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Four slots: zip file, a list of Model.ModSettleExchMast, a boolean and a list of
    /// Model.SampleFiles. This differs from the two-slot type of the same name in
    /// FenraTo.ServiceReference1, which holds a zip file and a string.
    /// </summary>
    public class getSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1, a list returned by reference.
        /// </summary>
        public System.Collections.Generic.List<Model.ModSettleExchMast> _clientList {
            get {
                return ((System.Collections.Generic.List<Model.ModSettleExchMast>)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Unboxes slot 2, so a null slot throws NullReferenceException instead of reading as
        /// false.
        /// </summary>
        public bool SaveButton {
            get {
                return ((bool)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3, whereas the RBIRef variant above keeps its sample-file list at index 1 under
        /// the name loSampleFile.
        /// </summary>
        public System.Collections.Generic.List<Model.SampleFiles> loSampleFiles {
            get {
                return ((System.Collections.Generic.List<Model.SampleFiles>)(this.results[3]));
            }
        }
    }

    /// <summary>
    /// Single string slot.
    /// </summary>
    public class fn_getclientnetrateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public fn_getclientnetrateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class GetClAuotTrdUploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClAuotTrdUploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Single boolean slot.
    /// </summary>
    public class TradeuploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public TradeuploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unboxing means a null slot 0 throws NullReferenceException, and a slot boxed as any type
        /// other than bool throws InvalidCastException.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Single string slot.
    /// </summary>
    public class getScripNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getScripNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Six slots: zip files at 0 and 1, then four strings at 2 to 5; FileStatus at index 5 needs an
    /// array of length 6.
    /// </summary>
    public class ExportWMSReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportWMSReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1, the second zip file.
        /// </summary>
        public Model.clsZipFile SaveFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2, the first of the four strings.
        /// </summary>
        public string lcJavellinSuccessFileName {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3.
        /// </summary>
        public string lcJavellingErrorFileName {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        /// <summary>
        /// Index 4.
        /// </summary>
        public string lcJavellingLedgerFileName {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        /// <summary>
        /// Index 5, the last slot this type reads.
        /// </summary>
        public string FileStatus {
            get {
                return ((string)(this.results[5]));
            }
        }
    }
    
    /// <summary>
    /// Single zip-file slot.
    /// </summary>
    public class ExchangeListIntializedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExchangeListIntializedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Zip file in slot 0 and a string in slot 1.
    /// </summary>
    public class getGridDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getGridDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1; a one-element array makes this throw while Result still works.
        /// </summary>
        public string CsvFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Three slots: a boolean first, then two zip files, so the file slots start at index 1.
    /// </summary>
    public class SavepcMarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SavepcMarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unboxes slot 0; null there throws NullReferenceException.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1.
        /// </summary>
        public Model.clsZipFile mcCollatfile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2; needs an array of length 3.
        /// </summary>
        public Model.clsZipFile mcSpanlevied {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Five slots: a zip file, then four strings at indices 1 to 4.
    /// </summary>
    public class MarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1, the first string.
        /// </summary>
        public string NcdxHeader {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2.
        /// </summary>
        public string tcXmlmarginfile {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3.
        /// </summary>
        public string Icexheader {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        /// <summary>
        /// Index 4, the highest slot read here.
        /// </summary>
        public string NmceHeader {
            get {
                return ((string)(this.results[4]));
            }
        }
    }
    
    /// <summary>
    /// Single boolean slot.
    /// </summary>
    public class globalmarginsaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public globalmarginsaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unboxing a null slot 0 throws NullReferenceException rather than returning false.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }
}
