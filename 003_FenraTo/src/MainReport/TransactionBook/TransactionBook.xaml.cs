/*
 * Partial report control built on BaseControl that holds a filter criteria object, two private
 * flags and an event for UploadItemEventArgs.
 */
using AppControls;
using DevExpress.Printing.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.MainReport;
using FenraTo.MainReport.TransactionBook;
using Model;
using System;
using System.Runtime.CompilerServices;
using System.Windows;
namespace FenraTo.MainReport.TransactionBook
{
	public partial class TransactionBook : BaseControl
	{
		/// <summary>
		/// Protected internal, so derived controls and code in the same assembly can reach these
		/// criteria.
		/// </summary>
		protected internal NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria;

		private bool SortingFlag;

		private bool FormatComboFlag;


		/// <summary>
		/// Stays null until a handler subscribes.
		/// </summary>
		public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
	}
}
