/*
 * Defines completion event arguments for the AddonProxy asynchronous calls, one class per
 * operation, each derived from AsyncCompletedEventArgs. Whoever raises the event passes the
 * operation's outputs as a positional object array, along with any caught exception, a cancelled
 * flag and the caller's userState. The class keeps that array and exposes each slot through a
 * typed read-only property that casts the element at a fixed index. Every class surfaces slot 0 as
 * Result, and any further properties read later slots in the order the producer filled them. No
 * class validates the array or consults Error before reading, so handlers must check Error and
 * Cancelled themselves before touching the properties.
 */
namespace FenraTo.AddonProxy {
    using System;
    
    
    /// <summary>
    /// Three-slot layout: the Result string at index 0, vVersionZipName at 1 and vNoOfFilesInZip at
    /// 2. The array must have at least three elements, or reading vNoOfFilesInZip throws
    /// IndexOutOfRangeException.
    /// </summary>
    public class GetNewVersionNoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the producer's array by reference, since assigning an array does not copy it, so
        /// later writes to that same array show through the getters.
        /// </summary>
        private object[] results;

        /// <summary>
        /// Error, cancelled and userState go to AsyncCompletedEventArgs unchanged. The array is
        /// stored with no null or length check, so a null array only fails later, with
        /// NullReferenceException, when a property is read.
        /// </summary>
        public GetNewVersionNoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // This is a reference-type cast, so a null slot yields null, while a slot holding
                // anything other than a string throws InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
        
        public string vVersionZipName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public int vNoOfFilesInZip {
            get {
                // This unboxes to int, so a null slot throws NullReferenceException instead of
                // returning 0. A boxed long or short also throws InvalidCastException, even when
                // its value would fit in an int.
                return ((int)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Single-slot layout: only index 0 is read, so a one-element array is enough and any extra
    /// elements are ignored.
    /// </summary>
    public class CheckConnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public CheckConnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same one-string layout as CheckConnCompletedEventArgs, with Result being the string at index
    /// 0.
    /// </summary>
    public class DownloadPdfZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public DownloadPdfZipCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Carries the user model returned by WELTEZASingleSign. It is null when the call failed before
    /// producing it.
    /// </summary>
    public class WELTEZASingleSignCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public WELTEZASingleSignCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The cast to Model.modUser accepts an instance of that type or a derived type as it is;
        /// any unrelated object in slot 0 throws InvalidCastException when read.
        /// </summary>
        public Model.modUser Result {
            get {
                return ((Model.modUser)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile at index 0. Many classes below share this one-slot
    /// clsZipFile layout and differ only in the event they accompany.
    /// </summary>
    public class FiletoClszipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public FiletoClszipCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Three slots: the clsZipFile at 0, then p_Date and p_Error as strings at 1 and 2. p_Date is
    /// handed over as text, so any conversion to a date is left to the handler.
    /// </summary>
    public class LD_PayrequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public LD_PayrequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_Date {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// A null in slot 2 is returned as null, not as an empty string, so handlers that test this
        /// value should allow for both.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Unlike LD_PayrequestCompletedEventArgs, this class reads only index 0, so any later elements
    /// in the array are never exposed.
    /// </summary>
    public class LD_Payrequest_LoadedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public LD_Payrequest_LoadedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Wraps the zip result of the MELVATOR pay request call.
    /// </summary>
    public class LD_MELVATOR_Payrequest_LoadedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public LD_MELVATOR_Payrequest_LoadedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The widest layout here, with fifteen slots at indices 0 to 14 read in declaration order. The
    /// array must keep exactly this order, because inserting a value in the middle would shift
    /// every later property onto the wrong slot and most likely fail its cast.
    /// </summary>
    public class GetFirmDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        public GetFirmDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// p_Error sits at index 1 here, whereas LD_PayrequestCompletedEventArgs reads its p_Error
        /// from index 2, so each class has its own slot positions.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }

        public string p_DllVersion {
            get {
                return ((string)(this.results[2]));
            }
        }

        /// <summary>
        /// ReportURI and ChatURI are returned as raw strings, and nothing here parses them into Uri
        /// objects or checks their format.
        /// </summary>
        public string ReportURI {
            get {
                return ((string)(this.results[3]));
            }
        }

        public string ChatURI {
            get {
                return ((string)(this.results[4]));
            }
        }

        public string tcBrokerName {
            get {
                return ((string)(this.results[5]));
            }
        }
        
        /// <summary>
        /// RegAdd1 to RegAdd3 occupy indices 6 to 8 and CorrAdd1 to CorrAdd3 occupy 9 to 11. Each
        /// line is read on its own, so a null line comes back as null without affecting the others.
        /// </summary>
        public string RegAdd1 {
            get {
                return ((string)(this.results[6]));
            }
        }

        public string RegAdd2 {
            get {
                return ((string)(this.results[7]));
            }
        }

        public string RegAdd3 {
            get {
                return ((string)(this.results[8]));
            }
        }

        public string CorrAdd1 {
            get {
                return ((string)(this.results[9]));
            }
        }

        public string CorrAdd2 {
            get {
                return ((string)(this.results[10]));
            }
        }

        public string CorrAdd3 {
            get {
                return ((string)(this.results[11]));
            }
        }

        public bool DuplexEnable {
            get {
                // This unboxes to bool, so the slot must hold a boxed bool. A null throws
                // NullReferenceException, and a boxed int such as 1 throws InvalidCastException
                // instead of being treated as true.
                return ((bool)(this.results[12]));
            }
        }

        public bool MultiLogin {
            get {
                return ((bool)(this.results[13]));
            }
        }

        public int NetTCPPort {
            get {
                // This is the last slot, index 14. With a fourteen-element array the read throws
                // IndexOutOfRangeException, and a null here throws NullReferenceException because
                // of the int unboxing.
                return ((int)(this.results[14]));
            }
        }
    }

    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class DownloadFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DownloadFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Layout is a zip at 0, an int count at 1 and a List&lt;string&gt; at 2, the same positions
    /// that GetGlobalOffsetMasterCompletedEventArgs uses.
    /// </summary>
    public class GetCTCLTemplateMasterRecordsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCTCLTemplateMasterRecordsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int vCount {
            get {
                // The count is not derived from the zip or from RoleButton; it is whatever boxed
                // int the producer placed at index 1, and a null there throws.
                return ((int)(this.results[1]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // The cast is to the exact List<string> type, so a string array or any other
                // IEnumerable<string> in this slot throws InvalidCastException. The same list
                // instance is returned on every read, so a handler that modifies it changes what
                // later readers see.
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Same as the Records layout without the count, so the role list sits at index 1 here rather
    /// than 2. One array cannot serve both classes.
    /// </summary>
    public class GetCTCLTemplateMasterGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCTCLTemplateMasterGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getCTCLTemplateInstrumentDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCTCLTemplateInstrumentDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Result is a string at index 0, not a zip, so a clsZipFile placed in that slot would throw
    /// InvalidCastException.
    /// </summary>
    public class getCTCLTemplateMasterSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCTCLTemplateMasterSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    public class LoadEquateDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        /// <summary>
        /// The constructor forwards error, cancelled and userState to the base class exactly as the
        /// multi-line constructors above do.
        /// </summary>
        public LoadEquateDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class LoadExpiryDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public LoadExpiryDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class fillBuySellCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {

        private object[] results;

        public fillBuySellCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is a string at index 0.
    /// </summary>
    public class UpdateInstruTempDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateInstruTempDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetDataValidationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDataValidationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same positions as GetCTCLTemplateMasterRecordsCompletedEventArgs: the zip at 0, the int
    /// count at 1 and the role list at 2.
    /// </summary>
    public class GetGlobalOffsetMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetGlobalOffsetMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int vCount {
            get {
                // A null or non-int value in slot 1 throws when read, unlike the reference-typed
                // slots, which simply return null.
                return ((int)(this.results[1]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Result is a string at index 0.
    /// </summary>
    public class UpdateGlobalOffsetMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateGlobalOffsetMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getGlobalOffsetAccCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getGlobalOffsetAccCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getOffSetAccDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOffSetAccDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetOffSetDrCrDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetOffSetDrCrDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Three slots of three different types: a string at 0, a List&lt;Model.SMSSEND&gt; at 1 and a
    /// string at 2. Errorlist is read as a single string, not as a list.
    /// </summary>
    public class SendSMSCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SendSMSCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<Model.SMSSEND> UpdateList {
            get {
                // This is an exact List<Model.SMSSEND> cast, and a null slot yields null, so
                // handlers that iterate UpdateList need a null check first.
                return ((System.Collections.Generic.List<Model.SMSSEND>)(this.results[1]));
            }
        }
        
        public string Errorlist {
            get {
                return ((string)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getWritoffBalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getWritoffBalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two clsZipFile values, with Result at 0 and OutputDatFile at 1. Both casts target the same
    /// type, so if the producer swapped them nothing would fail, and position is the only thing
    /// telling them apart.
    /// </summary>
    public class ExProcWriteOffCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcWriteOffCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile OutputDatFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetOffSetDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetOffSetDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class ClientDatatableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientDatatableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Here Result is a List&lt;Model.OffDeCrExeParm&gt; rather than a zip or a string, and the
    /// cast requires exactly that list type.
    /// </summary>
    public class OffsetdrcrexeprCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OffsetdrcrexeprCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.OffDeCrExeParm> Result {
            get {
                return ((System.Collections.Generic.List<Model.OffDeCrExeParm>)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Result is a raw byte[] at index 0. The getter returns the array itself, so edits to it
    /// change the bytes that every later reader sees.
    /// </summary>
    public class getUserConfigDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getUserConfigDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetCompanyMastertDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCompanyMastertDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetReportSettingsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetReportSettingsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class GetAllTemplatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetAllTemplatesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two slots: the zip at 0 and the tcXmlFileName string at 1.
    /// </summary>
    public class LD_GetNorkomMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LD_GetNorkomMastCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Same two-slot layout as GetCTCLTemplateMasterGridCompletedEventArgs, with the zip at 0 and
    /// List&lt;string&gt; RoleButton at 1.
    /// </summary>
    public class getNorkomMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNorkomMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same zip-plus-role-list positions as getNorkomMasterDetailsCompletedEventArgs, index 0 then
    /// index 1.
    /// </summary>
    public class getMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Result is a string at index 0.
    /// </summary>
    public class fnClientValidateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public fnClientValidateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two slots: the zip at 0 and the p_Error string at 1.
    /// </summary>
    public class getClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getChequeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getChequeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class getClientFilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientFilterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two strings, Result at 0 and p_msg at 1; both casts accept null.
    /// </summary>
    public class UpdateAutoCashBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateAutoCashBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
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
    /// This class and the three after it share the one-slot clsZipFile layout, with Result at index
    /// 0.
    /// </summary>
    public class getDigitalContractCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDigitalContractCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getDigitalContractClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDigitalContractClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class DigtalContractCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DigtalContractCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class DigtalContractSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DigtalContractSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The role list sits at index 1, as in the grid and master-detail classes, but slot 0 here
    /// holds a string rather than a zip.
    /// </summary>
    public class CommonRolesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CommonRolesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    

    /// <summary>
    /// Result is a string at index 0.
    /// </summary>
    public class SPBulkVouchDelCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SPBulkVouchDelCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One-slot clsZipFile layout, with Result at index 0.
    /// </summary>
    public class PaymentRequest_Britevan_ClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public PaymentRequest_Britevan_ClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
