/*
 * Typed views over the replies of asynchronous service calls, one class per operation, each
 * derived from System.ComponentModel.AsyncCompletedEventArgs, which keeps the error, cancellation
 * flag and user state. Whatever raises a completion event passes the reply values as an object
 * array in a fixed order. Each class stores that array and exposes position 0 as Result and, where
 * the operation returns extra values, positions 1 or 2 under their own names. Each read is a plain
 * cast of the stored element, so the order and types in the array must match the declared
 * properties or the getter throws. No getter looks at Error or Cancelled before casting.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.ServiceModel;
using FenraTo.QueryDataProxy;
namespace FenraTo.QueryDataProxy
{
    /// <summary>
    /// Completion arguments for getActualsettlementofclfund. The reply reaches the handler as one
    /// Model.clsZipFile at slot 0 of results, while error, cancellation and user state live on the
    /// base class.
    /// </summary>
    public class getActualsettlementofclfundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        /// <summary>
        /// Reply values in service order. The constructor keeps the caller's array reference as is,
        /// so later writes to that array by its creator show through every property.
        /// </summary>
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Plain cast of slot 0. A null element yields null, an element of another type
                // throws InvalidCastException, a null array throws NullReferenceException and an
                // empty one throws IndexOutOfRangeException.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Passes error, cancelled and userState straight to AsyncCompletedEventArgs and stores
        /// results without checks, so a malformed array only shows up when a property is first
        /// read.
        /// </summary>
        public getActualsettlementofclfundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The reply here is a single string at slot 0 rather than a Model.clsZipFile like the
    /// neighbouring classes.
    /// </summary>
    public class SaveUpdateActualsettlementofclFundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // Casting to string passes a null element through, so Result may be null without
                // any exception; only a non-string element throws.
                return ((string)(this.results[0]));
            }
        }
        public SaveUpdateActualsettlementofclFundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads only slot 0 as a Model.clsZipFile; any further elements the raiser puts in results are
    /// never looked at.
    /// </summary>
    public class getDateforFundAndSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getDateforFundAndSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            // results is kept exactly as passed, including null. The base constructor runs first,
            // so Error, Cancelled and UserState are set before the array is stored.
            this.results = results;
        }
    }
    /// <summary>
    /// Same single-slot layout: a Model.clsZipFile at position 0 and nothing else exposed.
    /// </summary>
    public class getActualprofitlossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getActualprofitlossCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two reply values: a Model.clsZipFile at slot 0 and a string at slot 1 exposed as
    /// p_OutputType, so results needs at least two elements for both getters to succeed.
    /// </summary>
    public class getDosActualprofitlossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get {
                // Example: results {z, "a"} gives Result z and p_OutputType "a". With a
                // one-element array this getter throws IndexOutOfRangeException while Result still
                // works.
                return ((string)(this.results[1]));
            }
        }
        public getDosActualprofitlossCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            // Stores the whole reply array. Result and p_OutputType both index into this one
            // reference at read time, so neither value is captured at construction.
            this.results = results;
        }
    }
    /// <summary>
    /// Exposes only a Model.clsZipFile at slot 0, the same layout as
    /// getStockAgeingDosfileCompletedEventArgs that follows.
    /// </summary>
    public class getStockAgeingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getStockAgeingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 as a Model.clsZipFile; the results reference is shared with the caller, not copied.
    /// </summary>
    public class getStockAgeingDosfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getStockAgeingDosfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One Model.clsZipFile at slot 0, the same type and slot that
    /// GetPledgeDetailsCompletedEventArgs reads further down.
    /// </summary>
    public class getPledgeDetailsDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getPledgeDetailsDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Only slot 0 is read here, whereas getDosStockValuationCompletedEventArgs below also reads an
    /// output string from slot 1.
    /// </summary>
    public class getStockValuationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getStockValuationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same two-slot layout as getDosActualprofitlossCompletedEventArgs: a Model.clsZipFile at 0
    /// and the p_OutputType string at 1.
    /// </summary>
    public class getDosStockValuationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get {
                // A null slot 1 gives a null p_OutputType rather than an exception, since the
                // target type is a reference type.
                return ((string)(this.results[1]));
            }
        }
        public getDosStockValuationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single-value reply: Result is slot 0 cast to Model.clsZipFile, as in
    /// getBillsummaryInformationCompletedEventArgs next.
    /// </summary>
    public class getBillSummaryDosReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Each read recasts slot 0, so two reads return the same object unless the array
                // element is replaced in between.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getBillSummaryDosReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single-slot reply identical in shape to getBillSummaryDosReportCompletedEventArgs above;
    /// only the class name differs.
    /// </summary>
    public class getBillsummaryInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getBillsummaryInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 cast to Model.clsZipFile is the sole reply value. A handler reaches Error, Cancelled
    /// and UserState through the base class instead.
    /// </summary>
    public class getDematClientLstCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Example: a null results array makes this line throw NullReferenceException,
                // whatever Error and Cancelled hold.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getDematClientLstCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One Model.clsZipFile at position 0; the class adds no state beyond the stored array.
    /// </summary>
    public class getCompanyListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getCompanyListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same one-slot reply shape as getCompanyListCompletedEventArgs.
    /// </summary>
    public class getScripMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getScripMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 holds the only value exposed, typed as Model.clsZipFile.
    /// </summary>
    public class getDematpluspledgeholdingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getDematpluspledgeholdingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One-slot reply. An element that is not a Model.clsZipFile makes Result throw
    /// InvalidCastException at read time, not at construction.
    /// </summary>
    public class getShareIODematDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getShareIODematDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads slot 0 only, like DOSPoolDetailsCompletedEventArgs below, which exposes the same
    /// single Model.clsZipFile.
    /// </summary>
    public class getPoolDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getPoolDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same one-value shape as getPoolDetailsCompletedEventArgs, so a handler written for one reads
    /// the other the same way.
    /// </summary>
    public class DOSPoolDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public DOSPoolDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile reply read from slot 0.
    /// </summary>
    public class getCashBankRefreshCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getCashBankRefreshCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 only. Unlike getCashBankSummarySCCompletedEventArgs next, no output string is
    /// exposed.
    /// </summary>
    public class getCBankSummaryDosCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getCBankSummaryDosCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots: a Model.clsZipFile at 0 and p_OutputType at 1, matching the other classes that
    /// expose p_OutputType.
    /// </summary>
    public class getCashBankSummarySCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get {
                // Slot 1 as a string; it needs a two-element array or throws
                // IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
        public getCashBankSummarySCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The second reply value is a string at slot 1 named tcFiletoimport; Result stays at slot 0 as
    /// a Model.clsZipFile.
    /// </summary>
    public class getNotionalTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string tcFiletoimport
        {
            get {
                // A null element passes through as null; a missing slot 1 throws
                // IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
        public getNotionalTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Only the Model.clsZipFile at slot 0 is exposed.
    /// </summary>
    public class getNotionalTransferDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getNotionalTransferDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The order is reversed here compared with most classes: a string Result at slot 0 and the
    /// Model.clsZipFile at slot 1 as vFileDetail.
    /// </summary>
    public class ExportNotionalTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // Result is the string at slot 0; a Model.clsZipFile there throws
                // InvalidCastException instead of converting.
                return ((string)(this.results[0]));
            }
        }
        public Model.clsZipFile vFileDetail
        {
            get
            {
                // Example: results {"s", z} gives Result "s" and vFileDetail z. Swapping the two
                // non-null elements would make both getters throw InvalidCastException.
                return ((global::Model.clsZipFile)(this.results[1]));
            }
        }
        /// <summary>
        /// Stores results unchecked. The reversed order is not validated, so a mismatched array
        /// shows up only as InvalidCastException on read.
        /// </summary>
        public ExportNotionalTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile at slot 0.
    /// </summary>
    public class getPOAtoNBFCExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getPOAtoNBFCExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is a List of Model.clsZipFile rather than a single instance.
    /// </summary>
    public class ExportDeliveryPositionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public System.Collections.Generic.List<Model.clsZipFile> Result
        {
            get
            {
                // The cast returns the same list object held in the array, so additions or
                // removals made through Result are seen by anything else holding that array. A
                // null element gives a null list.
                return ((global::System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        public ExportDeliveryPositionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One-slot reply, with a Model.clsZipFile at position 0.
    /// </summary>
    public class GetDpNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetDpNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two values: a string Result at slot 0 and a List&lt;string&gt; at slot 1 exposed as
    /// RoleButton.
    /// </summary>
    public class RoleCheckforDelPosCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // Slot 0 as a string; null passes through unchanged.
                return ((string)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                // A null slot 1 gives a null RoleButton, so enumerate it only after a null check.
                // The list is the stored reference, not a copy.
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        /// <summary>
        /// No copy is taken of results or the list inside it, so the handler sees exactly the
        /// objects the raiser supplied.
        /// </summary>
        public RoleCheckforDelPosCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 as a Model.clsZipFile, nothing more.
    /// </summary>
    public class GetPledgeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetPledgeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Like ExportDeliveryPositionCompletedEventArgs, Result is a List of Model.clsZipFile read
    /// from slot 0.
    /// </summary>
    public class ExportEarlyPayinCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public System.Collections.Generic.List<Model.clsZipFile> Result
        {
            get
            {
                // Each read returns the same list reference. A null element gives a null list, not
                // an empty one.
                return ((global::System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        public ExportEarlyPayinCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The reply is one string at slot 0.
    /// </summary>
    public class GetNotionalfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // Cast to string from slot 0; returns null for a null element without error.
                return ((string)(this.results[0]));
            }
        }
        public GetNotionalfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile at slot 0, as with the two classes that follow.
    /// </summary>
    public class getCollateralStatementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getCollateralStatementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class getDerBillBreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getDerBillBreakupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class getJournalacctbifurCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getJournalacctbifurCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Returns slot 0 as a string; no Model.clsZipFile is involved in this reply.
    /// </summary>
    public class getAccountaddressCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // A null slot 0 gives a null Result; a non-string element throws
                // InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
        public getAccountaddressCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The only class here whose Result is a Model.EmailParameter.
    /// </summary>
    public class GetClientEmailDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.EmailParameter Result
        {
            get
            {
                // The cast target is fixed, so a Model.clsZipFile stored at slot 0 would throw
                // InvalidCastException here.
                return ((global::Model.EmailParameter)(this.results[0]));
            }
        }
        public GetClientEmailDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads one value, slot 0, as a Model.clsZipFile.
    /// </summary>
    public class getbenaccountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getbenaccountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Adds a string at slot 1 named tcexporfile next to the Model.clsZipFile Result at slot 0.
    /// </summary>
    public class getbenfilexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string tcexporfile
        {
            get {
                // Slot 1 as a string. An absent slot throws IndexOutOfRangeException; a null one
                // yields null.
                return ((string)(this.results[1]));
            }
        }
        public getbenfilexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same two-slot pattern, with the slot 1 string exposed as lcuccrecofile.
    /// </summary>
    public class getregofsecCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string lcuccrecofile
        {
            get {
                // Like tcexporfile in getbenfilexportCompletedEventArgs, this is slot 1 cast to
                // string with null passed through.
                return ((string)(this.results[1]));
            }
        }
        public getregofsecCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One Model.clsZipFile reply at slot 0.
    /// </summary>
    public class getGlobalposaddCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getGlobalposaddCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The five classes from here through GetClientNotesCompletedEventArgs share one layout: a
    /// Model.clsZipFile at slot 0 and no other values.
    /// </summary>
    public class GetDashBoardSelectionCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetDashBoardSelectionCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class GetDashBoradClientListTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetDashBoradClientListTableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class GetClientInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetClientInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class GetClientImagesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetClientImagesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class GetClientNotesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetClientNotesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots: a Model.clsZipFile at 0 and a string at 1 named vError.
    /// </summary>
    public class DPClientWiseHoldingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Result and vError are independent casts, so Result can be non-null while vError
                // also holds text; neither getter checks the other.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                // vError is just slot 1 as text. It is separate from the base Error property,
                // which holds the exception given to the constructor.
                return ((string)(this.results[1]));
            }
        }
        public DPClientWiseHoldingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same layout as DPClientWiseHoldingCompletedEventArgs: Result at 0 and vError at 1.
    /// </summary>
    public class DPClientWiseTransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public DPClientWiseTransactionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Mixed types: a string Result at slot 0 and a DateTime at slot 1 exposed as vClosingDate.
    /// </summary>
    public class GetCDSLClosingDate22CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                // Slot 0 string, returned as stored; null stays null.
                return ((string)(this.results[0]));
            }
        }
        public System.DateTime vClosingDate
        {
            get
            {
                // Unboxing to DateTime: a null slot 1 throws NullReferenceException instead of
                // giving a default date, and a boxed value of any other type throws
                // InvalidCastException.
                return ((global::System.DateTime)(this.results[1]));
            }
        }
        public GetCDSLClosingDate22CompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// A Model.clsZipFile at 0 plus a vError string at 1, like
    /// DPClientWiseHoldingCompletedEventArgs.
    /// </summary>
    public class DPClientWiseLedgerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                // vError at slot 1: null gives null, and a missing slot throws
                // IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
        public DPClientWiseLedgerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two-slot reply: Result at 0 and vError at 1.
    /// </summary>
    public class DPClientInstructionsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public DPClientInstructionsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// The only class in this file that reads three slots: a Model.clsZipFile at 0, vError at 1 and
    /// a byte array at 2 exposed as vSignature.
    /// </summary>
    public class DPClientInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Slot 0 as a Model.clsZipFile. Reading it needs only one element even though the
                // class defines three getters.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                // vError text from slot 1, unrelated to the base Error exception.
                return ((string)(this.results[1]));
            }
        }
        public byte[] vSignature
        {
            get
            {
                // Example: results {z, null, b} gives vError null and vSignature b, while a
                // two-element array makes this getter throw IndexOutOfRangeException. The returned
                // array is the stored one, so writing into it changes later reads.
                return ((byte[])(this.results[2]));
            }
        }
        /// <summary>
        /// Length is not checked here. A short array lets the object be built and fails later at
        /// the first out-of-range getter.
        /// </summary>
        public DPClientInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Result at slot 0 and vError at slot 1, the same layout as the DPClient classes.
    /// </summary>
    public class GetDPParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                // Another vError at slot 1; it does not raise or wrap the base Error exception.
                return ((string)(this.results[1]));
            }
        }
        public GetDPParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile at slot 0.
    /// </summary>
    public class getMiscDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getMiscDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads slot 0 only, as a Model.clsZipFile.
    /// </summary>
    public class GetClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// One-value reply at slot 0.
    /// </summary>
    public class GetCashDerFinPortfolioCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public GetCashDerFinPortfolioCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 as a Model.clsZipFile, with no extra outputs.
    /// </summary>
    public class NbfcctrlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public NbfcctrlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Same single-slot shape; cancellation and error are read from the base class, not from
    /// results.
    /// </summary>
    public class IVRLogDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public IVRLogDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is a List&lt;string&gt; at slot 0, the same type RoleCheckforDelPosCompletedEventArgs
    /// exposes at slot 1.
    /// </summary>
    public class GetRolesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public System.Collections.Generic.List<string> Result
        {
            get
            {
                // Returns the stored list reference; a null element gives null rather than an
                // empty list.
                return ((global::System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        public GetRolesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// This class and getExchProbableBreakCompletedEventArgs below both expose just a
    /// Model.clsZipFile at slot 0.
    /// </summary>
    public class getProbableBreakCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Plain cast of slot 0; a null array throws NullReferenceException at this line.
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getProbableBreakCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class getExchProbableBreakCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public getExchProbableBreakCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            // Stores results as given; Error, Cancelled and UserState come from the base
            // constructor call above.
            this.results = results;
        }
    }
}
