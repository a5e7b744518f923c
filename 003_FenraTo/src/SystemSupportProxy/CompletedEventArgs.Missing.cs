/*
 * Defines the completion-event argument types for asynchronous SystemSupport service calls, one
 * class per operation. Each class hands the exception, cancellation flag and user state to
 * System.ComponentModel.AsyncCompletedEventArgs and keeps the raw object array of outputs it was
 * built with. Typed read-only properties cast fixed slots of that array. Result reads slot 0, and
 * the few classes with extra outputs read slots 1 or 2. Nothing is converted or copied, so the
 * slot order used by whoever builds the arguments must match the order these getters read.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.SystemSupportProxy {
    
    /// <summary>
    /// Carries the AuditProfileDetails outcome as one Model.clsZipFile in slot 0. The private
    /// array, pass-through constructor and casting getter shown here are the same shape every class
    /// below follows.
    /// </summary>
    public class AuditProfileDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the operation's outputs by position. It is assigned once in the constructor and
        /// never reassigned. The caller's array reference is kept, not copied, so later changes the
        /// producer makes to that array show through the getters.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// The exception, cancelled and userState values go to the base class, which exposes them
        /// as Error, Cancelled and UserState. A null results array is accepted here and only fails,
        /// with a NullReferenceException, when a getter indexes it.
        /// </summary>
        public AuditProfileDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Reads slot 0 on every access without looking at Error or Cancelled. A handler is
        /// therefore expected to test Error first, as the send-email handlers do with
        /// DeCompressor.ErrorHandle before touching Result.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                // This is a direct reference cast. A slot holding another type throws
                // InvalidCastException, a null slot yields null, and an empty array throws
                // IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Returns the ServiceGetdatEdelwise outcome as a plain string in slot 0 rather than a
    /// Model.clsZipFile, so handlers read text directly with no unpacking step.
    /// </summary>
    public class ServiceGetdatEdelwiseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ServiceGetdatEdelwiseCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Casting to string performs no conversion. A number or other non-string object in
                // slot 0 throws InvalidCastException instead of being formatted.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// BFTrans completion whose single output is a string in slot 0. Failure or cancellation is
    /// reported only through the inherited Error and Cancelled properties.
    /// </summary>
    public class BFTransCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BFTransCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Clientcodechange completion with one Model.clsZipFile output in slot 0. Any extra slots the
    /// producer supplies are never read.
    /// </summary>
    public class ClientcodechangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientcodechangeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Clientcodechangeexport completion with two outputs, so its array needs at least two slots.
    /// Slot 0 is the Model.clsZipFile and slot 1 the tcClientcodeFiletoimport string.
    /// </summary>
    public class ClientcodechangeexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientcodechangeexportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1, so with a one-element array this getter throws IndexOutOfRangeException
        /// while Result still works. The two getters are independent, and either can be read
        /// without the other.
        /// </summary>
        public string tcClientcodeFiletoimport {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Cpdeals completion that exposes just one Model.clsZipFile taken from slot 0.
    /// </summary>
    public class CpdealsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CpdealsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Excecuteproc completion whose slot 0 holds a whole list of Model.clsZipFile objects rather
    /// than a single one.
    /// </summary>
    public class ExcecuteprocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExcecuteprocCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                // The stored list object itself is returned. A handler that adds to or clears it
                // changes what any later read of Result sees on the same arguments.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetBranch completion. Its Model.clsZipFile is cast from slot 0 on each read, so repeated
    /// reads return the same instance.
    /// </summary>
    public class GetBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBranchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetExchDet completion with a single Model.clsZipFile output. An empty results array makes
    /// Result throw rather than return null.
    /// </summary>
    public class GetExchDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExchDetCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetExchforUCC completion with two outputs: the Model.clsZipFile in slot 0 and the RoleButton
    /// list of strings in slot 1. The producer must fill both slots in that order.
    /// </summary>
    public class GetExchforUCCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExchforUCCCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// RoleButton is cast from slot 1 as a List&lt;string&gt;. A null slot gives null rather
        /// than an empty list, so a handler that loops over it needs a null test.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// GetMasterFileTransmissionUpdate completion that carries one Model.clsZipFile in slot 0.
    /// </summary>
    public class GetMasterFileTransmissionUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetMasterFileTransmissionUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetOperatorWiseProfileSettings completion. The settings come back as a Model.clsZipFile in
    /// slot 0, while its save counterpart further down returns a string.
    /// </summary>
    public class GetOperatorWiseProfileSettingsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetOperatorWiseProfileSettingsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetSearchClientforUcc completion with one Model.clsZipFile result read from slot 0.
    /// </summary>
    public class GetSearchClientforUccCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSearchClientforUccCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetUserLoginDetails completion. Unlike the user-login report arguments below, its result is
    /// a string, not a Model.clsZipFile.
    /// </summary>
    public class GetUserLoginDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetUserLoginDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GetfirmDet completion whose Model.clsZipFile is read from slot 0 without any check of Error.
    /// </summary>
    public class GetfirmDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetfirmDetCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GroupAuditRepDetails completion with a single Model.clsZipFile output in slot 0.
    /// </summary>
    public class GroupAuditRepDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GroupAuditRepDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// GroupProfileReportDetails completion that exposes only slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GroupProfileReportDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GroupProfileReportDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ImportBenTransction completion. Its one Model.clsZipFile output sits in slot 0.
    /// </summary>
    public class ImportBenTransctionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportBenTransctionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ImportExchange completion with a Model.clsZipFile result. It has no extra outputs, so one
    /// slot is enough.
    /// </summary>
    public class ImportExchangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportExchangeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ImportExposureMargin completion with one Model.clsZipFile output cast from slot 0.
    /// </summary>
    public class ImportExposureMarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportExposureMarginCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ImportIlliquid completion whose Model.clsZipFile result comes from slot 0.
    /// </summary>
    public class ImportIlliquidCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportIlliquidCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ImportNavDetails completion carrying a single Model.clsZipFile in slot 0.
    /// </summary>
    public class ImportNavDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportNavDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Importspanexchangemargin completion with a Model.clsZipFile result. The same slot-0 cast
    /// rules apply as above.
    /// </summary>
    public class ImportspanexchangemarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportspanexchangemarginCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Myportfoliotransfer completion exposing one Model.clsZipFile from slot 0.
    /// </summary>
    public class MyportfoliotransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MyportfoliotransferCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// OddLotconversion completion returning one Model.clsZipFile, whereas SaveOddlotconversion
    /// below returns a list of them.
    /// </summary>
    public class OddLotconversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OddLotconversionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ProfileDetailsUpdate completion. Its result is the string in slot 0, and a null there
    /// reaches the handler as null.
    /// </summary>
    public class ProfileDetailsUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ProfileDetailsUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// SaveOddlotconversion completion whose slot 0 is a List of Model.clsZipFile. A single
    /// clsZipFile placed there would throw InvalidCastException on read.
    /// </summary>
    public class SaveOddlotconversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveOddlotconversionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// SaveOperatorWiseProfileSetting completion with a string result in slot 0.
    /// </summary>
    public class SaveOperatorWiseProfileSettingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveOperatorWiseProfileSettingCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// ServiceGetdatLandevex completion returning a string in slot 0, the same shape as
    /// ServiceGetdatEdelwise above.
    /// </summary>
    public class ServiceGetdatLandevexCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ServiceGetdatLandevexCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UnRecoEntries completion whose only output is a string read from slot 0.
    /// </summary>
    public class UnRecoEntriesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UnRecoEntriesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UpdateInsertGroup completion with a string result. Cancellation is read from the base
    /// Cancelled property, not from the array.
    /// </summary>
    public class UpdateInsertGroupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateInsertGroupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UpdatePasswordExpired completion carrying a string in slot 0.
    /// </summary>
    public class UpdatePasswordExpiredCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdatePasswordExpiredCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UpdateUccresponce completion that exposes its string outcome from slot 0.
    /// </summary>
    public class UpdateUccresponceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateUccresponceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UpdateUserApproval completion with a single string output in slot 0.
    /// </summary>
    public class UpdateUserApprovalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateUserApprovalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UserAuditRepDeatails completion returning one Model.clsZipFile from slot 0.
    /// </summary>
    public class UserAuditRepDeatailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UserAuditRepDeatailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UserDetailsUpdate completion whose string result is cast from slot 0 on every read.
    /// </summary>
    public class UserDetailsUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UserDetailsUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UserLoginRepDetails completion with a Model.clsZipFile output in slot 0.
    /// </summary>
    public class UserLoginRepDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UserLoginRepDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// UserReportDeatails completion that carries one Model.clsZipFile in slot 0.
    /// </summary>
    public class UserReportDeatailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UserReportDeatailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// focloseout completion whose slot 0 holds a List of Model.clsZipFile. A handler gets the
    /// stored list itself, not a copy.
    /// </summary>
    public class focloseoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public focloseoutCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getCloseOutTranDate completion with two outputs: the Model.clsZipFile in slot 0 and a list
    /// of Model.ModSettleExchMast in slot 1.
    /// </summary>
    public class getCloseOutTranDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCloseOutTranDateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// _clientList reads slot 1. It is a public read-only property even though its name starts
        /// with an underscore, and it throws IndexOutOfRangeException if the array has only one
        /// slot.
        /// </summary>
        public System.Collections.Generic.List<Model.ModSettleExchMast> _clientList {
            get {
                return ((System.Collections.Generic.List<Model.ModSettleExchMast>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// getDematBal completion with its outcome delivered as a string in slot 0.
    /// </summary>
    public class getDematBalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDematBalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getDisclaimer completion returning the string held in slot 0.
    /// </summary>
    public class getDisclaimerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDisclaimerCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getExchangeBooktypeDetail completion with one Model.clsZipFile output from slot 0.
    /// </summary>
    public class getExchangeBooktypeDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangeBooktypeDetailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getExchangeSecurityCode completion that exposes a Model.clsZipFile read from slot 0.
    /// </summary>
    public class getExchangeSecurityCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangeSecurityCodeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getFinBal completion. Its result is a string, so a handler needing numbers parses it itself.
    /// </summary>
    public class getFinBalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFinBalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getGroupApprovDetails completion with a single Model.clsZipFile in slot 0.
    /// </summary>
    public class getGroupApprovDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getGroupApprovDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getGroupDetails completion carrying the Model.clsZipFile in slot 0 and the RoleButton
    /// strings in slot 1, the same layout as GetExchforUCC.
    /// </summary>
    public class getGroupDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getGroupDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Cast from slot 1 on every read. A producer that sends only the main result makes this
        /// getter throw while Result still succeeds.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// getImportExchangeTransdate completion with one Model.clsZipFile output in slot 0.
    /// </summary>
    public class getImportExchangeTransdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getImportExchangeTransdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getMenuRoleDetails completion returning a Model.clsZipFile from slot 0 with no RoleButton
    /// slot.
    /// </summary>
    public class getMenuRoleDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMenuRoleDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getMutualTrades completion whose single Model.clsZipFile comes from slot 0.
    /// </summary>
    public class getMutualTradesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMutualTradesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getProCliDtls completion that exposes one Model.clsZipFile read from slot 0.
    /// </summary>
    public class getProCliDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getProCliDtlsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getProdDesc completion with a Model.clsZipFile result in slot 0.
    /// </summary>
    public class getProdDescCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getProdDescCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getProfileDetails completion with three outputs, so its array needs three slots: the
    /// Model.clsZipFile at 0, the RoleButton list at 1 and the Appru string at 2.
    /// </summary>
    public class getProfileDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getProfileDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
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
        
        /// <summary>
        /// Appru is the only getter here that reads slot 2. With a two-element array it throws
        /// IndexOutOfRangeException while Result and RoleButton still succeed.
        /// </summary>
        public string Appru {
            get {
                return ((string)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// getRecReqMIS completion returning one Model.clsZipFile cast from slot 0.
    /// </summary>
    public class getRecReqMISCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getRecReqMISCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getScriptCode completion with the Model.clsZipFile in slot 0 and a RoleButton list of
    /// strings in slot 1.
    /// </summary>
    public class getScriptCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getScriptCodeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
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
    /// getTransactiondateDetails completion whose Model.clsZipFile output is taken from slot 0.
    /// </summary>
    public class getTransactiondateDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTransactiondateDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getUccClient completion carrying a single Model.clsZipFile in slot 0.
    /// </summary>
    public class getUccClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getUccClientCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getUserAprrovDetails completion that exposes one Model.clsZipFile from slot 0.
    /// </summary>
    public class getUserAprrovDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getUserAprrovDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getUserGroupRoleDetails completion with the Model.clsZipFile at slot 0 and RoleButton
    /// strings at slot 1. Both getters cast on every access.
    /// </summary>
    public class getUserGroupRoleDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getUserGroupRoleDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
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
    /// prodCodeUpdate completion whose only output is a string in slot 0. The direct cast means a
    /// non-string value there throws rather than converting.
    /// </summary>
    public class prodCodeUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public prodCodeUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
}
