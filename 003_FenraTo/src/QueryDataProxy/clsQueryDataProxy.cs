/*
 * Wraps the outcome of asynchronous calls in typed event-argument objects, one class per
 * operation, each deriving from System.ComponentModel.AsyncCompletedEventArgs. Each constructor
 * passes the error, the cancelled flag and the user state to the base class, then keeps the
 * untyped results array it was given. The typed properties read fixed positions of that array and
 * cast them: slot 0 always backs Result, and slots 1 and 2, where present, back the extra named
 * values. Nothing is computed or cached, so the order and element types of the array decide what
 * each getter returns or whether it throws. The using directive is needed only for the unqualified
 * List in getDosClientTurnplusbrokCompletedEventArgs.
 */
using System.Collections.Generic;

namespace FenraTo.QueryDataProxy
{



    #region ClientControlDetails

    #endregion
    #region ClientControlExchPref

    #endregion
    #region ClientControl

    #endregion
    #region Clientcontrolbreakup

    #endregion

    #region GetDosClientControl

    /// <summary>
    /// Two-slot layout: slot 0 must hold a Model.clsZipFile for Result and slot 1 a string for
    /// p_OutputType. Each property indexes on its own, so a one-element array still serves Result,
    /// while reading p_OutputType then throws IndexOutOfRangeException.
    /// </summary>
    public class GetDosClientControlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        /// <summary>
        /// Holds the reference passed to the constructor, not a copy, so later changes to that
        /// array by its creator show through the getters. A null array is accepted here, but every
        /// getter then throws NullReferenceException.
        /// </summary>
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // The cast runs on every read and never checks Error or Cancelled, because
                // RaiseExceptionIfNecessary is not called. A null element comes back as null, and
                // an element of any other type throws InvalidCastException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public string p_OutputType
        {
            get
            {
                // A reference cast to string, so for results { zip, "X" } this returns "X". A null
                // slot gives null, and a non-string such as a boxed int throws
                // InvalidCastException.
                return ((string)(this.results[1]));
            }
        }

        /// <summary>
        /// The base constructor runs first, so Error, Cancelled and UserState are set before the
        /// array is stored. Neither the length nor the element types of results are checked here;
        /// any mismatch only shows up when a property is read.
        /// </summary>
        public GetDosClientControlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getClientList

    /// <summary>
    /// Same two-slot shape as GetDosClientControlCompletedEventArgs, except that slot 1 is exposed
    /// as tcFileName.
    /// </summary>
    public class getClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        /// <summary>
        /// Reads slot 0 only. Given { zip, "name" }, it returns zip and ignores the rest.
        /// </summary>
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public string tcFileName
        {
            get
            {
                // Needs an array of length two or more. With results { zip }, this throws
                // IndexOutOfRangeException while Result still returns zip.
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// Keeps the array for the two getters above. Error and cancellation go to the base class
        /// and do not change what the getters return.
        /// </summary>
        public getClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getContConfPDFClientList

    /// <summary>
    /// Single-slot layout: only results[0] is ever read, so any extra elements are carried but
    /// never exposed.
    /// </summary>
    public class getContConfPDFClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The base class stores error, cancelled and userState; this constructor adds only the
        /// results reference.
        /// </summary>
        public getContConfPDFClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getNotionalProfitLoss

    /// <summary>
    /// Single-slot layout like getContConfPDFClientListCompletedEventArgs, with Result cast from
    /// slot 0 to Model.clsZipFile.
    /// </summary>
    public class getNotionalProfitLossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Reading Result when slot 0 is null yields null rather than throwing, so callers
                // cannot tell an empty slot from a missing result through this property alone.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getNotionalProfitLossCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getNotionalProfitLossDosFile

    /// <summary>
    /// Single-slot layout matching getNotionalProfitLossCompletedEventArgs; nothing else in the
    /// array is reachable.
    /// </summary>
    public class getNotionalProfitLossDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public getNotionalProfitLossDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetNotionalReportName

    /// <summary>
    /// Unlike most classes here, Result is a string, so slot 0 must hold a string or null. A
    /// Model.clsZipFile in that slot would throw InvalidCastException on read.
    /// </summary>
    public class GetNotionalReportNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get
            {
                // Given results { "abc" }, this returns "abc"; an empty array throws
                // IndexOutOfRangeException.
                return ((string)(this.results[0]));
            }
        }
        public GetNotionalReportNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getStockLimitDetails

    /// <summary>
    /// Two-slot layout: Model.clsZipFile in slot 0 for Result and a string in slot 1 for
    /// tcXmlFileName.
    /// </summary>
    public class getStockLimitDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public string tcXmlFileName
        {
            get
            {
                // Depends on the array having at least two elements. For { zip, "f.xml" } it
                // returns "f.xml".
                return ((string)(this.results[1]));
            }
        }
        public getStockLimitDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getDepositoryList

    /// <summary>
    /// Single-slot layout; Result casts results[0] to Model.clsZipFile on each read.
    /// </summary>
    public class getDepositoryListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDepositoryListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetNormalClients

    /// <summary>
    /// Single-slot layout identical in shape to getDepositoryListCompletedEventArgs.
    /// </summary>
    public class GetNormalClientsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                // Returns the same object on every read because it only casts the stored reference
                // and creates nothing new.
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public GetNormalClientsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetBeneficiaryToClient

    /// <summary>
    /// Two-slot layout: Result from slot 0 as Model.clsZipFile and tblInstruction from slot 1 as a
    /// string.
    /// </summary>
    public class GetBeneficiaryToClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public string tblInstruction
        {
            get
            {
                // Typed as string, so slot 1 must be a string or null. Reading it with a
                // one-element array throws IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
        public GetBeneficiaryToClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetBenToPoolExport

    /// <summary>
    /// Two-slot layout: slot 0 is the Model.clsZipFile Result and slot 1 the string WarningMsg.
    /// </summary>
    public class GetBenToPoolExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public string WarningMsg
        {
            get
            {
                // A null in slot 1 comes back as null, so a null WarningMsg and an absent one look
                // the same when the array has two slots.
                return ((string)(this.results[1]));
            }
        }
        public GetBenToPoolExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region UpdateSlipBookNumberUsed

    /// <summary>
    /// Result is a string read from slot 0, the same shape as
    /// GetNotionalReportNameCompletedEventArgs.
    /// </summary>
    public class UpdateSlipBookNumberUsedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get
            {
                // Cast to string on every read; a non-string in slot 0 throws
                // InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
        public UpdateSlipBookNumberUsedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getTransactions

    /// <summary>
    /// Single-slot layout: only a Model.clsZipFile in slot 0 is exposed.
    /// </summary>
    public class getTransactionsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getTransactionsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getTransactionDosFile

    /// <summary>
    /// Single-slot layout matching getTransactionsCompletedEventArgs.
    /// </summary>
    public class getTransactionDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getTransactionDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetTxnReportName

    /// <summary>
    /// String-only layout: Result reads slot 0 as a string, like
    /// GetNotionalReportNameCompletedEventArgs.
    /// </summary>
    public class GetTxnReportNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }

        }
        public GetTxnReportNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getAutobooktypetransfer

    /// <summary>
    /// The only three-slot layout here: slot 0 is the Model.clsZipFile Result, slot 1 tcFileName1
    /// and slot 2 tcFileName2. For { zip, "a", "b" } the three properties return zip, "a" and "b".
    /// </summary>
    public class getAutobooktypetransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string tcFileName1
        {
            get
            {
                // Reads slot 1. With a two-element array this still works, while tcFileName2
                // throws.
                return ((string)(this.results[1]));
            }
        }

        public string tcFileName2
        {
            get
            {
                // Needs at least three elements. With { zip, "a" } this throws
                // IndexOutOfRangeException, but Result and tcFileName1 still return their values.
                return ((string)(this.results[2]));
            }
        }
        /// <summary>
        /// Stores the array without checking that it has three elements; the getters fail only when
        /// they are read.
        /// </summary>
        public getAutobooktypetransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region SaveAutobooktypetransfer

    /// <summary>
    /// Result is a string in slot 0, the same as UpdateSlipBookNumberUsedCompletedEventArgs.
    /// </summary>
    public class SaveAutobooktypetransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }
        }
        public SaveAutobooktypetransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getExchObligationData

    /// <summary>
    /// Single-slot layout; Result casts results[0] to Model.clsZipFile.
    /// </summary>
    public class getExchObligationDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getExchObligationDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getExchObligationDetails

    /// <summary>
    /// Single-slot layout, structurally identical to getExchObligationDataCompletedEventArgs.
    /// </summary>
    public class getExchObligationDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getExchObligationDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getBranchDetails

    /// <summary>
    /// Two-slot layout whose second value is a System.Collections.Generic.List&lt;string&gt; named
    /// RoleButton, not a string.
    /// </summary>
    public class getBranchDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                // The cast returns the same list object that is stored in slot 1, so a caller
                // adding to or removing from it changes what later reads see. An array or another
                // collection type in that slot throws InvalidCastException.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public getBranchDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion  

    #region getBrokTally

    /// <summary>
    /// Single-slot layout: Result from slot 0 only.
    /// </summary>
    public class getBrokTallyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBrokTallyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getBrokTallyDosFile

    /// <summary>
    /// Single-slot layout matching getBrokTallyCompletedEventArgs.
    /// </summary>
    public class getBrokTallyDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBrokTallyDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetBrokTallyReportName

    /// <summary>
    /// String-only Result from slot 0, the same layout as GetTxnReportNameCompletedEventArgs.
    /// </summary>
    public class GetBrokTallyReportNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get
            {
                return ((string)(this.results[0]));
            }

        }
        public GetBrokTallyReportNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getGeneralUltimateStatusDetails

    /// <summary>
    /// Single-slot layout; extra elements in the array are ignored.
    /// </summary>
    public class getGeneralUltimateStatusDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }

        }
        public getGeneralUltimateStatusDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getNetFinalDelivery

    /// <summary>
    /// Single-slot layout: a Model.clsZipFile in slot 0 backs Result.
    /// </summary>
    public class getNetFinalDeliveryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getNetFinalDeliveryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getNetFinalClientList

    /// <summary>
    /// Single-slot layout, structurally identical to getNetFinalDeliveryCompletedEventArgs.
    /// </summary>
    public class getNetFinalClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getNetFinalClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getUltimateDosFile

    /// <summary>
    /// Single-slot layout; Result re-casts slot 0 on each access.
    /// </summary>
    public class getUltimateDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getUltimateDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getClientSpanMargin
    /// <summary>
    /// Single-slot layout; the constructor body on one line behaves like the others and only stores
    /// the array.
    /// </summary>
    public class getClientSpanMarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getClientSpanMarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        { this.results = results; }
    }
    #endregion

    #region getClientSpanClientList
    /// <summary>
    /// Single-slot layout matching getClientSpanMarginCompletedEventArgs.
    /// </summary>
    public class getClientSpanClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientSpanClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        { this.results = results; }
    }
    #endregion

    #region getSpanMarginDosFile

    /// <summary>
    /// Single-slot layout; an empty results array makes Result throw IndexOutOfRangeException.
    /// </summary>
    public class getSpanMarginDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSpanMarginDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getSettleDtls

    /// <summary>
    /// Single-slot layout: Result is slot 0 cast to Model.clsZipFile.
    /// </summary>
    public class getSettleDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSettleDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDateCriteria

    /// <summary>
    /// Single-slot layout, the same shape as getSettleDtlsCompletedEventArgs.
    /// </summary>
    public class getDateCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDateCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getExchBookDetails

    /// <summary>
    /// Same two-slot shape as getBranchDetailsCompletedEventArgs: a Model.clsZipFile in slot 0 and
    /// a List&lt;string&gt; RoleButton in slot 1.
    /// </summary>
    public class getExchBookDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton
        {
            get
            {
                // Returns the stored list itself, so changes made through one read are visible to
                // the next.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public getExchBookDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getSubBrokerage
    /// <summary>
    /// Two-slot layout: Result is the Model.clsZipFile in slot 0, and mResult is a separate string
    /// in slot 1. The two are independent values.
    /// </summary>
    public class getSubBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string mResult
        {
            get
            {
                // For { zip, "ok" } this returns "ok" while Result returns zip; a one-element
                // array makes this getter throw.
                return ((string)(this.results[1]));
            }
        }
        public getSubBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region UpdateSubBrokPosting
    /// <summary>
    /// Single-slot layout: only a Model.clsZipFile Result is exposed, even though the operation
    /// name suggests an update.
    /// </summary>
    public class UpdateSubBrokPostingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public UpdateSubBrokPostingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }

    #endregion
    #region getClientValidate

    /// <summary>
    /// Single-slot layout; Result casts results[0].
    /// </summary>
    public class getClientValidateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getClientValidateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region "getClientListDetails"
    /// <summary>
    /// Single-slot layout matching getClientValidateCompletedEventArgs.
    /// </summary>
    public class getClientListDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getClientListDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getInterestCalculation
    /// <summary>
    /// Single-slot layout: a Model.clsZipFile in slot 0 backs Result.
    /// </summary>
    public class getInterestCalculationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getInterestCalculationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getRunningBalanceDosFile
    /// <summary>
    /// Single-slot layout, the same shape as getInterestCalculationCompletedEventArgs.
    /// </summary>
    public class getRunningBalanceDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getRunningBalanceDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getBenholdingsum
    /// <summary>
    /// Single-slot layout; any further array elements are never read.
    /// </summary>
    public class getBenholdingsumCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBenholdingsumCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getBenholdingdosfile
    /// <summary>
    /// Single-slot layout matching getBenholdingsumCompletedEventArgs.
    /// </summary>
    public class getBenholdingdosfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBenholdingdosfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getMasterDet

    /// <summary>
    /// Single-slot layout: Result from slot 0 cast to Model.clsZipFile.
    /// </summary>
    public class getMasterDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getMasterDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getCommonMasterDetails

    /// <summary>
    /// Single-slot layout, structurally identical to getMasterDetCompletedEventArgs.
    /// </summary>
    public class getCommonMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getCommonMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetStockAgeingRangeUDS

    /// <summary>
    /// Single-slot layout; Result neither checks Error nor Cancelled before reading slot 0.
    /// </summary>
    public class GetStockAgeingRangeUDSCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetStockAgeingRangeUDSCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getExch

    /// <summary>
    /// Single-slot layout: a Model.clsZipFile in slot 0 backs Result.
    /// </summary>
    public class getExchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getExchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetBenid

    /// <summary>
    /// Single-slot layout, the same shape as getExchCompletedEventArgs.
    /// </summary>
    public class GetBenidCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetBenidCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getScrip

    /// <summary>
    /// Single-slot layout; Result returns null if slot 0 is null.
    /// </summary>
    public class getScripCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getScripCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getBeneficiarydetails

    /// <summary>
    /// Single-slot layout: Result is slot 0 cast to Model.clsZipFile.
    /// </summary>
    public class getBeneficiarydetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBeneficiarydetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getBeneficiaryDetDosprint

    /// <summary>
    /// Single-slot layout matching getBeneficiarydetailsCompletedEventArgs.
    /// </summary>
    public class getBeneficiaryDetDosprintCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBeneficiaryDetDosprintCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDelSharesDemat

    /// <summary>
    /// Single-slot layout; Result reads only results[0].
    /// </summary>
    public class getDelSharesDematCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDelSharesDematCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDelSharesClList

    /// <summary>
    /// Single-slot layout, the same shape as getDelSharesDematCompletedEventArgs.
    /// </summary>
    public class getDelSharesClListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDelSharesClListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDelSharesDematDosFile

    /// <summary>
    /// Single-slot layout; the stored array is shared with its creator, not copied.
    /// </summary>
    public class getDelSharesDematDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDelSharesDematDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getGlobalDelSharesDemat

    /// <summary>
    /// Single-slot layout: a Model.clsZipFile in slot 0 backs Result.
    /// </summary>
    public class getGlobalDelSharesDematCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getGlobalDelSharesDematCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getGlobalDelSharesClList

    /// <summary>
    /// Single-slot layout matching getGlobalDelSharesDematCompletedEventArgs.
    /// </summary>
    public class getGlobalDelSharesClListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getGlobalDelSharesClListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getGlobalDelSharesDosFile

    /// <summary>
    /// Single-slot layout; an element of another type in slot 0 throws InvalidCastException on
    /// read.
    /// </summary>
    public class getGlobalDelSharesDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getGlobalDelSharesDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getSettleDate

    /// <summary>
    /// Single-slot layout: Result from slot 0 only.
    /// </summary>
    public class getSettleDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSettleDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region GetDematClient

    /// <summary>
    /// Single-slot layout; the class name starts with a lowercase g, unlike its region label, and
    /// code must use it as written.
    /// </summary>
    public class getDematClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDematClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDematHldgsDatfiles

    /// <summary>
    /// Single-slot layout: Result casts results[0] to Model.clsZipFile.
    /// </summary>
    public class getDematHldgsDatfilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDematHldgsDatfilesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
    #region getDematClientList

    /// <summary>
    /// Single-slot layout, the same shape as getDematHldgsDatfilesCompletedEventArgs.
    /// </summary>
    public class getDematClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDematClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region demattransaction

    /// <summary>
    /// Single-slot layout; Result is re-read from the array on every access.
    /// </summary>
    public class demattransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public demattransactionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getDosdemattransaction

    /// <summary>
    /// Two-slot layout like GetDosClientControlCompletedEventArgs: a Model.clsZipFile Result in
    /// slot 0 and a string p_OutputType in slot 1.
    /// </summary>
    public class getDosdemattransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get
            {
                // For { zip, "TXT" } this returns "TXT"; it needs at least two elements.
                return ((string)(this.results[1]));
            }
        }
        public getDosdemattransactionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getArbitrageSummary

    /// <summary>
    /// Single-slot layout: only a Model.clsZipFile in slot 0 is exposed.
    /// </summary>
    public class getArbitrageSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getArbitrageSummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getLastTradeDate

    /// <summary>
    /// Single-slot layout matching getArbitrageSummaryCompletedEventArgs.
    /// </summary>
    public class getLastTradeDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getLastTradeDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getDosArbitrageSmry

    /// <summary>
    /// Two-slot layout: Result in slot 0 and the string p_OutputType in slot 1, the same as
    /// getDosdemattransactionCompletedEventArgs.
    /// </summary>
    public class getDosArbitrageSmryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get
            {
                // Reads slot 1 independently of Result, so a short array breaks only this getter.
                return ((string)(this.results[1]));
            }
        }
        public getDosArbitrageSmryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getDetailsForExcise

    /// <summary>
    /// Single-slot layout; Result casts slot 0 to Model.clsZipFile.
    /// </summary>
    public class getDetailsForExciseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getDetailsForExciseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getClientTurnplusbrok

    /// <summary>
    /// Single-slot layout: Result from slot 0 only.
    /// </summary>
    public class getClientTurnplusbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getClientTurnplusbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getTurnovrClient

    /// <summary>
    /// Single-slot layout, the same shape as getClientTurnplusbrokCompletedEventArgs.
    /// </summary>
    public class getTurnovrClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getTurnovrClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion

    #region getDosClientTurnplusbrok

    /// <summary>
    /// The only class here whose Result is a collection: slot 0 must hold a
    /// List&lt;Model.clsZipFile&gt;, and slot 1 holds the string p_OutputType.
    /// </summary>
    public class getDosClientTurnplusbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public List<Model.clsZipFile> Result
        {
            get
            {
                // Succeeds only when slot 0 is a List<Model.clsZipFile> or a subclass of it. A
                // single Model.clsZipFile or a Model.clsZipFile[] throws InvalidCastException, and
                // the returned list is the stored object itself.
                return ((List<Model.clsZipFile>)(this.results[0]));
            }
        }
        public string p_OutputType
        {
            get
            {
                // With { list, "PDF" } this returns "PDF"; a one-element array throws
                // IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// As with the other classes, only the array reference is kept here; error, cancelled and
        /// userState go to the base class.
        /// </summary>
        public getDosClientTurnplusbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) :
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    #endregion
}
