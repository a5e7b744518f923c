/*
 * Completion-event argument types for asynchronous operations. Every class derives from
 * AsyncCompletedEventArgs, keeps the object array given to its constructor, and casts fixed array
 * slots into typed properties. Result always reads slot 0. Any extra properties read slots 1 and
 * 2, and their order differs from class to class, so the code that fills the array and these
 * getters must agree index by index. None of the getters looks at Error or Cancelled. A null,
 * short or wrongly typed array only shows up as an exception when a property is read.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Model;
namespace  FenraTo.UtilityServiceProxy {

    /// <summary>
    /// Result reads slot 0 as a clsZipFile and is the only property, so any later array elements
    /// are ignored; for example, an array of {zip, "x"} yields zip.
    /// </summary>
    public class getMilesClientListTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Kept exactly as passed. The constructor neither copies nor checks it, so a null array is
        /// accepted here and only fails, with NullReferenceException, when Result is read.
        /// </summary>
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The error, cancelled and userState arguments go straight to AsyncCompletedEventArgs,
        /// which exposes them as Error, Cancelled and UserState; this class stores only the result
        /// array.
        /// </summary>
        public getMilesClientListTableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class TransferMaxPosLmtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Casting to string means a null slot returns null without error, while a boxed number or
        /// any other non-string object throws InvalidCastException.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public TransferMaxPosLmtCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class GetFirmListForMaxPosCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// The cast is repeated on every read and nothing is cached, so the value always reflects
        /// the array's current slot 0.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetFirmListForMaxPosCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Carries a single string outcome at slot 0, the same shape as the TransferMaxPosLmt result
    /// above.
    /// </summary>
    public class InsertSebipayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public InsertSebipayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String result in slot 0. An empty results array makes Result throw IndexOutOfRangeException
    /// even when Error is null.
    /// </summary>
    public class UpdateInterestRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdateInterestRateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class CompanyIssueDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Nothing here checks Error or Cancelled before the cast, so a handler should test those
        /// inherited properties first and read Result only when the call succeeded.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public CompanyIssueDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile layout. A zero-length array and a null slot 0 both give no usable value:
    /// the first throws, the second returns null.
    /// </summary>
    public class companyIssueSizeforNSECompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public companyIssueSizeforNSECompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Slot 0 holds the clsZipFile. The private results field is written only in the constructor,
    /// and no property has a setter.
    /// </summary>
    public class FOGetExchListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public FOGetExchListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class GetFOContractMultiplierCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Although this is a string, slot 0 is not parsed or trimmed; the value comes back exactly
        /// as stored in the array.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public GetFOContractMultiplierCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Same single-string layout as the GetFOContractMultiplier result, but a distinct type, so a
    /// handler written for one cannot receive the other.
    /// </summary>
    public class UpdateFirmNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdateFirmNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two-slot layout where both slots hold a List&lt;string&gt;: slot 0 is Result and slot 1 is
    /// RoleButton.
    /// </summary>
    public class RoleCheckforChangeFirmCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public System.Collections.Generic.List<string> Result {
            get {
                // Generic lists are invariant, so a List<object> in slot 0 throws
                // InvalidCastException even if every element is a string; the slot must hold an
                // actual List<string>.
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // RoleButton needs at least two elements; with a one-element array Result still
                // works but this getter throws IndexOutOfRangeException.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public RoleCheckforChangeFirmCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }



    /// <summary>
    /// Single clsZipFile at slot 0, cast again on every access to Result.
    /// </summary>
    public class GetClientAnnexureCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetClientAnnexureCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0; as with the other one-slot types, only the first array element
    /// is ever read.
    /// </summary>
    public class getFirmDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFirmDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Unlike the string-result types, its payload is a clsZipFile at slot 0 rather than a string.
    /// </summary>
    public class SaveRakshakDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public SaveRakshakDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Slot 0 clsZipFile. The getter has no fallback, so a wrong type in the array reaches the
    /// event handler as InvalidCastException.
    /// </summary>
    public class GetObreTroLienDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetObreTroLienDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Same one-slot clsZipFile layout. The userState passed in comes back unchanged through the
    /// inherited UserState property, which lets a handler match this completion to the call that
    /// started it.
    /// </summary>
    public class GetAutoStrikemodificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetAutoStrikemodificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three-slot layout: slot 0 is a clsZipFile, slot 1 the string tcFileName, and slot 2 the
    /// DateTime opdate.
    /// </summary>
    public class NseAuctionFileTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public System.DateTime opdate {
            get {
                // DateTime is a value type, so this cast unboxes. A null slot throws
                // NullReferenceException instead of returning null, and a date stored as a string
                // throws InvalidCastException.
                return ((System.DateTime)(this.results[2]));
            }
        }
        
        public NseAuctionFileTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Holds the same three values as the Nse result but in a different order: opdate is slot 1 and
    /// tcFileName is slot 2. An array built as {zip, "f.txt", date} for the Nse layout would make
    /// opdate throw here, because slot 1 would then be a string.
    /// </summary>
    public class BseAuctionFileTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.DateTime opdate {
            get {
                return ((System.DateTime)(this.results[1]));
            }
        }
        
        public string tcFileName {
            get {
                // Reads slot 2, so the array needs three elements; a two-element array still
                // serves Result and opdate.
                return ((string)(this.results[2]));
            }
        }
        
        public BseAuctionFileTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0; its payload shape is identical to the ExportReversepayment
    /// result that follows, and only the type name differs.
    /// </summary>
    public class getReversepaymentdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getReversepaymentdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Same one-slot layout. Because the event-args type differs, handlers are bound per operation
    /// even though the payload shape matches.
    /// </summary>
    public class ExportReversepaymentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ExportReversepaymentCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Slot 0 clsZipFile. A null results array surfaces as NullReferenceException on the first read
    /// of Result, not at construction.
    /// </summary>
    public class GetMasterdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetMasterdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String result in slot 0, returned without conversion, so a null slot stays null.
    /// </summary>
    public class UpdatereversalpayreqCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdatereversalpayreqCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile result, read by direct cast.
    /// </summary>
    public class GetDealerclmappingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetDealerclmappingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two-slot layout with a clsZipFile in slot 0 and the string tcProductfile in slot 1; the two
    /// types that follow share this layout.
    /// </summary>
    public class InvclientParticipantcodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1 independently of Result. A one-element array throws
        /// IndexOutOfRangeException here while Result still succeeds.
        /// </summary>
        public string tcProductfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public InvclientParticipantcodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Same clsZipFile-plus-string layout as the InvclientParticipantcode result, with
    /// tcProductfile again at slot 1.
    /// </summary>
    public class InvautoSqroffenabledCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcProductfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public InvautoSqroffenabledCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// The third type with the clsZipFile and tcProductfile pair at slots 0 and 1.
    /// </summary>
    public class InvclientsegmentenabledCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcProductfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public InvclientsegmentenabledCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two slots: the clsZipFile result at slot 0 and the string tcbtstfile at slot 1.
    /// </summary>
    public class btstinfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcbtstfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public btstinfoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Three slots: clsZipFile at 0, then two strings, tcActivefile at 1 and tcInactiveclient at 2.
    /// </summary>
    public class NowinactiveclientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcActivefile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string tcInactiveclient {
            get {
                // Both extra slots are strings, so swapping them in the array raises no exception;
                // the getters would simply return each other's values.
                return ((string)(this.results[2]));
            }
        }
        
        public NowinactiveclientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two slots: the clsZipFile result and the string tcNowclexchange at slot 1.
    /// </summary>
    public class NowclearassignCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcNowclexchange {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public NowclearassignCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0; a value of any other type in that slot throws
    /// InvalidCastException when Result is read.
    /// </summary>
    public class getDelBillCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDelBillCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Same one-slot layout, with Result as the only accessor.
    /// </summary>
    public class ExpDelDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ExpDelDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile result; any extra array elements are ignored.
    /// </summary>
    public class ExportClientAsianFilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ExportClientAsianFilesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Slot 0 must hold a List&lt;clsZipFile&gt;. A lone clsZipFile or a clsZipFile[] in that slot
    /// throws InvalidCastException, since neither is that list type.
    /// </summary>
    public class getBTSTDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        
        public getBTSTDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class GetFTDealerMastersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetFTDealerMastersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same single clsZipFile layout; nothing is validated until Result is read.
    /// </summary>
    public class GetCreditDetailsMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetCreditDetailsMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0, read on each access with no caching.
    /// </summary>
    public class ExportCreditDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ExportCreditDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile result.
    /// </summary>
    public class getMarketRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getMarketRateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String outcome at slot 0. A null slot returns null quietly, which a caller must handle
    /// separately from the exception a short array raises.
    /// </summary>
    public class UpdateCheckSQLCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdateCheckSQLCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class getClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0, cast on each read.
    /// </summary>
    public class getUnregisteredSubBrokDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getUnregisteredSubBrokDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Three slots: the clsZipFile Result at 0, the string tcOutputfile at 1, and a second
    /// clsZipFile, SaveFile, at 2.
    /// </summary>
    public class SaveUnRegiSubBrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public Model.clsZipFile SaveFile {
            get {
                // SaveFile and Result are both clsZipFile, so an array with slots 0 and 2 swapped
                // casts without error and the two properties return each other's objects.
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        public SaveUnRegiSubBrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class GetDetailsforBankRecFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetDetailsforBankRecFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two clsZipFile slots: Result at 0 and loReversalfile at 1; a one-element array leaves
    /// loReversalfile throwing IndexOutOfRangeException.
    /// </summary>
    public class GetBankReceiptDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile loReversalfile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public GetBankReceiptDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String outcome at slot 0, returned as stored.
    /// </summary>
    public class AddLicenseActCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public AddLicenseActCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class GetManualSpanJVDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetManualSpanJVDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two slots: the clsZipFile Result and the string lcXmlFileName at slot 1.
    /// </summary>
    public class GetClientPldgeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string lcXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public GetClientPldgeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two clsZipFile slots: Result at 0 and vFileDetail at 1. Because both have the same type, a
    /// swapped order in the array goes undetected.
    /// </summary>
    public class ExportExcPledgeScripCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public ExportExcPledgeScripCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class getSeriesMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getSeriesMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class GetFundsTransferDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetFundsTransferDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0, with no fallback when the cast fails.
    /// </summary>
    public class GetGstDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetGstDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile result.
    /// </summary>
    public class ExpscsigstdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ExpscsigstdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class getClientAdhocDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientAdhocDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two slots: the clsZipFile Result and the string vFileName at slot 1, the same layout as the
    /// getpaymentrecpt result further down.
    /// </summary>
    public class getReceiptEntryMovementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getReceiptEntryMovementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class setReceiptEntryMovementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        

        public bool Result {
            get {
                // bool is a value type, so this cast unboxes. A null slot throws
                // NullReferenceException, and a boxed int such as 1 throws InvalidCastException,
                // because unboxing requires the exact type.
                return ((bool)(this.results[0]));
            }
        }
        
        public setReceiptEntryMovementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two clsZipFile slots: Result at 0 and lozip at 1.
    /// </summary>
    public class FTMobileTradingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result
        {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile lozip {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public FTMobileTradingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class ipofileexpCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ipofileexpCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// The clsZipFile Result at slot 0 and the string vFileName at slot 1.
    /// </summary>
    public class getpaymentrecptCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getpaymentrecptCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0.
    /// </summary>
    public class getDividendRecoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
       
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDividendRecoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// One-slot clsZipFile result, read by direct cast.
    /// </summary>
    public class physicalflagCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public physicalflagCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Two slots, both clsZipFile: Result at 0 and tcdealerfile at 1.
    /// </summary>
    public class dealer2fapswCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile tcdealerfile {
            get {
                // tcdealerfile is cast to clsZipFile, not string, so a file name stored as a
                // string in slot 1 throws InvalidCastException.
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public dealer2fapswCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Three slots: the clsZipFile Result at 0, the string vFileName at 1 and the string tcRecfile
    /// at 2. The two strings can be swapped without any exception.
    /// </summary>
    public class updatepaymententriesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string tcRecfile {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public updatepaymententriesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String result at slot 0.
    /// </summary>
    public class UpdateDormantAccCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdateDormantAccCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Slot 0 holds a List&lt;clsZipFile&gt;, like the getBTSTDetails result. An empty list is
    /// returned as-is, with no exception.
    /// </summary>
    public class OfflinenettoonlineCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        
        public OfflinenettoonlineCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// String result at slot 0, returned without conversion.
    /// </summary>
    public class importSegregationalloresponseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public importSegregationalloresponseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Single clsZipFile at slot 0. What Result gives after a failed or cancelled call depends only
    /// on what the array holds, so check Error and Cancelled first.
    /// </summary>
    public class getCCLookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCCLookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
