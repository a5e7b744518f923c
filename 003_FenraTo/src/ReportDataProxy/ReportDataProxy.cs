/*
 * Carries the results of asynchronous report calls to their completion handlers, with one
 * AsyncCompletedEventArgs subclass per operation. Each constructor hands the error, the
 * cancellation flag and the user state to the base class and keeps the object array exactly as
 * given. Typed read-only properties then cast fixed positions of that array: position 0 is exposed
 * as Result, and later positions, where a class has them, as further named values. A slot is cast
 * only when its property is read, so a short array or a wrongly typed element fails at that
 * moment, not at construction.
 */
using System;
using System.Xml.Serialization;
using System.ComponentModel;


namespace FenraTo.ReportDataProxy
{
	/// <summary>
	/// Completion data for GetDosCTCLTerminal, with a Model.clsZipFile at slot 0 and a string at
	/// slot 1. Many classes below use this same two-slot layout.
	/// </summary>
	public class GetDosCTCLTerminalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		/// <summary>
		/// Keeps the reference it was given, not a copy, so a later change to the caller's array
		/// shows through the properties. A null array is accepted here and fails only when a
		/// property is read.
		/// </summary>
		private object[] results;

		/// <summary>
		/// Casts slot 0 on every read. A null element yields null, and an element of any other type
		/// throws InvalidCastException.
		/// </summary>
		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Reads slot 1. With a one-element array this throws IndexOutOfRangeException even though
		/// Result still reads normally.
		/// </summary>
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		/// <summary>
		/// The base class stores error, cancelled and userState and exposes them as Error,
		/// Cancelled and UserState. The properties here never consult them, so a failed call whose
		/// array is null only surfaces when a property is read.
		/// </summary>
		public GetDosCTCLTerminalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosInstMast, with a clsZipFile at slot 0 and a string at slot 1, as
	/// in GetDosCTCLTerminalCompletedEventArgs.
	/// </summary>
	public class getDosInstMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosInstMastCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Reads only slot 0, so a one-element array is enough. Any further elements are kept but not
	/// exposed.
	/// </summary>
	public class getBranchwiseExpenseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		public getBranchwiseExpenseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for GetDosSlipMaster, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class GetDosSlipMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public GetDosSlipMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getEmailFaxAutomateGrid. It holds two slots: a clsZipFile, then a
	/// string.
	/// </summary>
	public class getEmailFaxAutomateGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getEmailFaxAutomateGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getDosBankreco, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getDosBankrecoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosBankrecoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosBankrecoSummary. It uses the same two-slot layout as
	/// getDosBankrecoCompletedEventArgs, but it is a separate type, so handlers for the two calls
	/// cannot share a signature.
	/// </summary>
	public class getDosBankrecoSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosBankrecoSummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosCashbankcheckermaker, with a clsZipFile at slot 0 and a string at
	/// slot 1.
	/// </summary>
	public class getDosCashbankcheckermakerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosCashbankcheckermakerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getCashBankLOGReport, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class getCashBankLOGReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getCashBankLOGReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosCBankStatement, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class getDosCBankStatementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosCBankStatementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosReportJournalvoucher, with a clsZipFile at slot 0 and a string at
	/// slot 1.
	/// </summary>
	public class getDosReportJournalvoucherCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosReportJournalvoucherCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for GetDosISINMaster, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class GetDosISINMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public GetDosISINMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDerivativeDosFile. Only slot 0 is exposed, so nothing reads beyond
	/// the first element.
	/// </summary>
	public class getDerivativeDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public getDerivativeDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for GetDerivativeMarketLoad, with three slots: a clsZipFile at 0, a boxed
	/// int at 1 and a List&lt;string&gt; at 2. getPOAIdMasterCompletedEventArgs below has the same
	/// layout.
	/// </summary>
	public class GetDerivativeMarketLoadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Unboxes slot 1, which must hold exactly an int. A boxed 5 reads as 5, but a boxed 5L
		/// throws InvalidCastException because unboxing does not convert between numeric types. A
		/// null element throws NullReferenceException, since int cannot hold null.
		/// </summary>
		public int count
		{
			get
			{
				return ((int)(results[1]));
			}
		}
		
		/// <summary>
		/// Returns the stored list itself, so a handler that adds or removes items changes what
		/// every later read of this property sees.
		/// </summary>
		public System.Collections.Generic.List<string> RoleButton
		{
			get
			{
				return ((System.Collections.Generic.List<string>)(results[2]));
			}
		}

		public GetDerivativeMarketLoadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	
	/// <summary>
	/// Completion data for GetSpanMarginReportName. Here slot 0 is a string, not a clsZipFile, so
	/// Result has type string.
	/// </summary>
	public class GetSpanMarginReportNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		
		public GetSpanMarginReportNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for ExportSpanMarginRpt. It has a single string slot, read as Result.
	/// </summary>
	public class ExportSpanMarginRptCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		
		public ExportSpanMarginRptCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosSaudaregister, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getDosSaudaregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosSaudaregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosReportSettelmentMaster, with a clsZipFile at slot 0 and a string
	/// at slot 1.
	/// </summary>
	public class getDosReportSettelmentMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosReportSettelmentMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDuplicateID. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getDuplicateIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public getDuplicateIDCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getStockLimitViolation. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getStockLimitViolationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getStockLimitViolationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for DownloadPDF. It is the only class in this set whose Result is a raw byte
	/// array.
	/// </summary>
	public class DownloadPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public byte[] Result
		{
			get
			{
				// Hands back the stored array, not a copy, so writing into it alters the bytes
				// every later reader of Result sees.
				return ((byte[])(results[0]));
			}
		}
		public DownloadPDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getBulkdealdetails. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBulkdealdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public getBulkdealdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getBulkdealdetailsDosFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBulkdealdetailsDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public getBulkdealdetailsDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for MergedContract, with five slots: a clsZipFile at 0, a string at 1, a
	/// List&lt;string&gt; at 2, and strings at 3 and 4. The array needs at least five elements
	/// before VFinanceBalFile can be read.
	/// </summary>
	public class MergedContractCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Reads slot 1 as a string. It fails independently of the other properties if that element
		/// is missing or of another type.
		/// </summary>
		public string vXmlFileName
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		
		/// <summary>
		/// Returns the list stored at slot 2 by reference, so changes made by a handler persist in
		/// this object.
		/// </summary>
		public System.Collections.Generic.List<string> lstFilePaths
		{
			get
			{
				return ((System.Collections.Generic.List<string>)(results[2]));
			}
		}

		/// <summary>
		/// Reads slot 3. An array of four elements is enough for this property, but not for
		/// VFinanceBalFile.
		/// </summary>
		public string VOpenPosFile
		{
			get
			{
				return ((string)(results[3]));
			}
		}

		/// <summary>
		/// Reads slot 4, the highest index used by any class in this set.
		/// </summary>
		public string VFinanceBalFile
		{
			get
			{
				return ((string)(results[4]));
			}
		}

		public MergedContractCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for GenerateEntirePdf. It has a single string slot.
	/// </summary>
	public class GenerateEntirePdfCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		public GenerateEntirePdfCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for MarginDeclEntirePDF. It has a single string slot.
	/// </summary>
	public class MarginDeclEntirePDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		public MarginDeclEntirePDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getWeeklyLedgerEntirePDF. It has a single string slot.
	/// </summary>
	public class getWeeklyLedgerEntirePDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		public getWeeklyLedgerEntirePDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for CreateZip. Its result is a string at slot 0, not a clsZipFile.
	/// </summary>
	public class CreateZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		public CreateZipCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for StockRegisterData, with a clsZipFile at slot 0 and a List&lt;string&gt;
	/// at slot 1.
	/// </summary>
	public class StockRegisterDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Returns the list at slot 1 by reference. A null element reads as null rather than as an
		/// empty list.
		/// </summary>
		public System.Collections.Generic.List<string> DataFileName
		{
			get
			{
				return ((System.Collections.Generic.List<string>)(results[1]));
			}
		}

		public StockRegisterDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for DosStockRegister. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class DosStockRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		 public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public DosStockRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for GenerateClientStockRegister. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class GenerateClientStockRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public GenerateClientStockRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for GetDosDirectClientMaster, with a clsZipFile at slot 0 and a string at
	/// slot 1.
	/// </summary>
	public class GetDosDirectClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public GetDosDirectClientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for WinReportUser, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class WinReportUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinReportUserCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for WinReportGroupAudit, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class WinReportGroupAuditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinReportGroupAuditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for WinReportProfileAudit, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class WinReportProfileAuditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinReportProfileAuditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for WinRepoProfileDetails, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class WinRepoProfileDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinRepoProfileDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for WinUserAuditRepDeatails, with a clsZipFile at slot 0 and a string at
	/// slot 1.
	/// </summary>
	public class WinUserAuditRepDeatailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinUserAuditRepDeatailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for GroupAuditWinReport. It is a separate type from
	/// WinReportGroupAuditCompletedEventArgs even though the two-slot layout is the same.
	/// </summary>
	public class GroupAuditWinReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public GroupAuditWinReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for WinRepUserLogin, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class WinRepUserLoginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public WinRepUserLoginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for billplusfinance. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class billplusfinanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public billplusfinanceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getBillFinancialFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBillFinancialFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getBillFinancialFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for StampCharges, with a clsZipFile at slot 0 and a string at slot 1,
	/// exposed as tcRepFileName.
	/// </summary>
	public class StampChargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Reads slot 1 as a string. A null element reads as null.
		/// </summary>
		public string tcRepFileName
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public StampChargesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for statestampchargesjv, with three clsZipFile slots at 0, 1 and 2.
	/// </summary>
	public class statestampchargesjvCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		/// <summary>
		/// Reads slot 1 as a second clsZipFile, independent of Result. Both can be non-null at
		/// once.
		/// </summary>
		public Model.clsZipFile loOutputfile
		{
			get
			{
				return ((Model.clsZipFile)(results[1]));
			}
		}
		
		/// <summary>
		/// Reads slot 2. The array must have at least three elements for this property to succeed.
		/// </summary>
		public Model.clsZipFile loGCSTdet
		{
			get
			{
				return ((Model.clsZipFile)(results[2]));
			}
		}

		public statestampchargesjvCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getCashSegmentFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getCashSegmentFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getCashSegmentFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	#region SAUDA REPORT
	/// <summary>
	/// Completion data for getExciseTaxPayable. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getExciseTaxPayableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getExciseTaxPayableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getExciseFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getExciseFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getExciseFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getGSTTaxPayable, with four slots: a clsZipFile at 0 and strings at 1, 2
	/// and 3.
	/// </summary>
	public class getGSTTaxPayableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		/// <summary>
		/// Reads slot 1 as a string, cast as is with no parsing.
		/// </summary>
		public string lcClientDtlXML
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		/// <summary>
		/// Reads slot 2 as a string. It needs an array of at least three elements.
		/// </summary>
		public string lcJvIncomeXML
		{
			get
			{
				return ((string)(results[2]));
			}
		}

		/// <summary>
		/// Reads slot 3, so the array needs at least four elements for this property.
		/// </summary>
		public string lcB2cXml
		{
			get
			{
				return ((string)(results[3]));
			}
		}


		public getGSTTaxPayableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getGSTTaxExport, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getGSTTaxExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		/// <summary>
		/// Reads slot 1 as a string. It throws IndexOutOfRangeException if only Result was
		/// supplied.
		/// </summary>
		public string lcOutFileName
		{
			get
			{
				return ((string)(results[1]));
			}
		}


		public getGSTTaxExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region  Grid Id
	/// <summary>
	/// Completion data for getPercOfExchTurn. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getPercOfExchTurnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getPercOfExchTurnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDOSPercOfExch. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getDOSPercOfExchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getDOSPercOfExchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region LEIN FUNDS
	/// <summary>
	/// Completion data for getDOSLienFund. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getDOSLienFundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getDOSLienFundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getLienFundTr. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getLienFundTrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getLienFundTrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getBankDosFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBankDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getBankDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region BENEFICIARY REGISTER
	/// <summary>
	/// Completion data for getBeneficiaryholding. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBeneficiaryholdingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getBeneficiaryholdingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region PLEDGE HOLD REGISTER
	/// <summary>
	/// Completion data for getPledgeHolding. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getPledgeHoldingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getPledgeHoldingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region BEN FUNCTIONALITY
	/// <summary>
	/// Completion data for getBenTransactionstmt. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getBenTransactionstmtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public getBenTransactionstmtCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region DOS FUNCTIONALITY
	/// <summary>
	/// Completion data for getDosDematregister, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getDosDematregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		public getDosDematregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion

	#region DOS PLEDGE REGISTER
	/// <summary>
	/// Completion data for getDosPledgeRegister. Its slot 1 string is exposed as p_OutputT rather
	/// than p_OutputType, so handlers written against the other classes must use this name here.
	/// </summary>
	public class getDosPledgeRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		/// <summary>
		/// Reads slot 1 as a string, exactly as the p_OutputType properties of the other classes
		/// do.
		/// </summary>
		public string p_OutputT
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		public getDosPledgeRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	#endregion
	/// <summary>
	/// Completion data for getDosNBFCRegister, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getDosNBFCRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;
		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosNBFCRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getDosNotionalRegister, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class getDosNotionalRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		public getDosNotionalRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for GetNbfcLetters. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class GetNbfcLettersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		public GetNbfcLettersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for ExportNBFCPLedgeeRpt. It has a single string slot, read as Result.
	/// </summary>
	public class ExportNBFCPLedgeeRptCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;
		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		public ExportNBFCPLedgeeRptCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getPOAIdeDosFile. It exposes only a clsZipFile at slot 0.
	/// </summary>
	public class getPOAIdeDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		public getPOAIdeDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getPOAIdMaster, with a clsZipFile at 0, a boxed int at 1 and a
	/// List&lt;string&gt; at 2, matching GetDerivativeMarketLoadCompletedEventArgs.
	/// </summary>
	public class getPOAIdMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		/// <summary>
		/// Unboxes slot 1, so only a boxed int is accepted. A null element throws
		/// NullReferenceException, and a boxed value of another numeric type throws
		/// InvalidCastException.
		/// </summary>
		public int count
		{
			get
			{
				return ((int)(results[1]));
			}
		}
		
		/// <summary>
		/// Returns the list at slot 2 by reference. It is null if that element was null.
		/// </summary>
		public System.Collections.Generic.List<string> RoleButton
		{
			get
			{
				return ((System.Collections.Generic.List<string>)(results[2]));
			}
		}

		public getPOAIdMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}

	/// <summary>
	/// Completion data for getDosArbitrageSmry, with a clsZipFile at slot 0 and a string at slot 1.
	/// </summary>
	public class getDosArbitrageSmryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		public getDosArbitrageSmryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosActualProfitLoss, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class getDosActualProfitLossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}
		
		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}
		public getDosActualProfitLossCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getWindowRptdemattrans, with a string at slot 0 and a List&lt;string&gt;
	/// at slot 1.
	/// </summary>
	public class getWindowRptdemattransCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public string Result
		{
			get
			{
				return ((string)(results[0]));
			}
		}
		/// <summary>
		/// Unlike the other classes, p_OutputType here is a List&lt;string&gt;, so code treating it
		/// as a string does not compile against this type.
		/// </summary>
		public System.Collections.Generic.List<string> p_OutputType
		{
			get
			{
				return ((System.Collections.Generic.List<string>)(results[1]));
			}
		}
		public getWindowRptdemattransCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
	/// <summary>
	/// Completion data for getDosContractregister, with a clsZipFile at slot 0 and a string at slot
	/// 1.
	/// </summary>
	public class getDosContractregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
	{
		private object[] results;

		public Model.clsZipFile Result
		{
			get
			{
				return ((Model.clsZipFile)(results[0]));
			}
		}

		public string p_OutputType
		{
			get
			{
				return ((string)(results[1]));
			}
		}

		public getDosContractregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
				base(error, cancelled, userState)
		{
			this.results = results;
		}
	}
}
