/*
 * Handles the basket breakup grid's events. It sets which columns the user may edit from the
 * focused row's Nselect flag, selects all rows at once, and fills client cells from two search
 * popups. It also attaches files to a row's file-path columns through a pick-and-upload step. Row
 * data lives in ExchSpanMarginSC objects bound to grdBasketBreakup. Handlers change those objects,
 * then set ItemsSource to null and back to force the grid to redraw. The search popups depend on
 * matched subscribe and unsubscribe pairs on SearchDone and RadioButtonChecked. The date search
 * starts an async service call whose completion handler loads the grid.
 */
using System;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.Generic;
using AppControls;
using FenraTo.LDErrorWriter;
using System.ServiceModel;
using Model;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using System;
using DevExpress.Xpf.Editors;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using System.IO;
using DevExpress.Xpf.Core;
using System.Globalization;
using FenraTo.MasterProxy;
using System.Windows.Markup;
using DevExpress.Utils;

namespace FenraTo.GeneralUtilities
{
	public partial class BasketBreakup : BaseControl, IBaseControl
	{
		/// <summary>
		/// Runs whenever the focused row changes. It makes the row's columns editable or read-only
		/// from that row's Nselect flag.
		/// </summary>
		private void grdBasketBreakup_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
		{
			ExchSpanMarginSC exchSpanMarginSC = e.NewItem as ExchSpanMarginSC;
			// The new item can be null, or another type, when no data row is focused; then editing
			// settings are left as they were.
			if (!(exchSpanMarginSC == null))
			{
				bool nselect = exchSpanMarginSC.Nselect;
				if (nselect)
				{
					this.gcFilePercSelection.AllowEditing = DefaultBoolean.True;
					this.gcFileSelectionBasket.AllowEditing = DefaultBoolean.True;
					this.gcClientCode.AllowEditing = DefaultBoolean.True;
					this.gcClientName.AllowEditing = DefaultBoolean.True;
					this.gcdtOpening.AllowEditing = DefaultBoolean.True;
					this.gcdtCloseOut.AllowEditing = DefaultBoolean.True;
					this.gcPickLTD.AllowEditing = DefaultBoolean.True;
					this.gcDeliveryFileName.AllowEditing = DefaultBoolean.True;
					// Only for option brImpindfile2407 do the four SSO3 file columns depend on the
					// exchange. For other options they keep their previous setting in the selected
					// branch.
					if (this.OptionName == "brImpindfile2407")
					{
						// For NCDX rows the four SSO3 columns unlock and focus moves to
						// CCERTIFICATESUB, the first column in the upload chain. Other exchanges
						// lock them and jump to TCEXCHMARGINFILE instead.
						if (exchSpanMarginSC.EXCHCODE == "NCDX")
						{
							this.gcSSO3FileName.AllowEditing = DefaultBoolean.True;
							this.gcDeliveryFileName.AllowEditing = DefaultBoolean.True;
							this.gcSSO3FileName1.AllowEditing = DefaultBoolean.True;
							this.gcSSO3FileName2.AllowEditing = DefaultBoolean.True;
							this.gcSSO3FileName3.AllowEditing = DefaultBoolean.True;
							this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["CCERTIFICATESUB"];
						}
						else
						{
							this.gcSSO3FileName.AllowEditing = DefaultBoolean.False;
							this.gcSSO3FileName1.AllowEditing = DefaultBoolean.False;
							this.gcSSO3FileName2.AllowEditing = DefaultBoolean.False;
							this.gcSSO3FileName3.AllowEditing = DefaultBoolean.False;
							this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["TCEXCHMARGINFILE"];
						}
					}
					// Market date stays read-only here even for selected rows.
					// chkPickLTD_EditValueChanged and chkSelectAll_checked are what unlock it.
					this.gcMarketDate.AllowEditing = DefaultBoolean.False;
				}
				else
				{
					// Unselected rows lock the selection, client, market date, pick and SSO3
					// columns. Opening date, close-out date and delivery file name keep whatever
					// setting they last had.
					this.gcFilePercSelection.AllowEditing = DefaultBoolean.False;
					this.gcFileSelectionBasket.AllowEditing = DefaultBoolean.False;
					this.gcClientCode.AllowEditing = DefaultBoolean.False;
					this.gcClientName.AllowEditing = DefaultBoolean.False;
					this.gcMarketDate.AllowEditing = DefaultBoolean.False;
					this.gcMarketDate.AllowEditing = DefaultBoolean.False;
					this.gcPickLTD.AllowEditing = DefaultBoolean.False;
					this.gcSSO3FileName.AllowEditing = DefaultBoolean.False;
					this.gcSSO3FileName1.AllowEditing = DefaultBoolean.False;
					this.gcSSO3FileName2.AllowEditing = DefaultBoolean.False;
					this.gcSSO3FileName3.AllowEditing = DefaultBoolean.False;
				}
			}
		}

		/// <summary>
		/// Sets every bound row's Nselect to selAllExch, then inverts selAllExch. Clicks therefore
		/// alternate between selecting and clearing all rows, e.g. false, then true, then false.
		/// </summary>
		private void chkSelectAll_checked(object sender, RoutedEventArgs e)
		{
			List<ExchSpanMarginSC> list = new List<ExchSpanMarginSC>();
			if (this.grdBasketBreakup.ItemsSource != null)
			{
				// The cast needs ItemsSource to be a List<ExchSpanMarginSC>; any other collection
				// type throws InvalidCastException.
				list = (List<ExchSpanMarginSC>)this.grdBasketBreakup.ItemsSource;
				list.ForEach(delegate(ExchSpanMarginSC x)
				{
					x.Nselect = this.selAllExch;
				});
				// Rebinding the same list makes the grid redraw the changed Nselect values on
				// every row.
				this.grdBasketBreakup.ItemsSource = null;
				this.grdBasketBreakup.ItemsSource = list;
				// All editable columns are unlocked regardless of whether this click selected or
				// cleared the rows. The next focus change re-applies the per-row rules.
				this.gcFilePercSelection.AllowEditing = DefaultBoolean.True;
				this.gcFileSelectionBasket.AllowEditing = DefaultBoolean.True;
				this.gcClientCode.AllowEditing = DefaultBoolean.True;
				this.gcClientName.AllowEditing = DefaultBoolean.True;
				this.gcMarketDate.AllowEditing = DefaultBoolean.True;
				this.gcPickLTD.AllowEditing = DefaultBoolean.True;
				this.gcDeliveryFileName.AllowEditing = DefaultBoolean.True;
				this.gcSSO3FileName.AllowEditing = DefaultBoolean.True;
				this.gcSSO3FileName1.AllowEditing = DefaultBoolean.True;
				this.gcSSO3FileName2.AllowEditing = DefaultBoolean.True;
				this.gcSSO3FileName3.AllowEditing = DefaultBoolean.True;
				this.selAllExch = !this.selAllExch;
			}
		}

		/// <summary>
		/// Drops both handlers and re-adds SearchDone alone, so exactly one SearchDone subscription
		/// remains after closing. RadioButtonChecked comes back when ButtonInfo_Click reopens the
		/// popup.
		/// </summary>
		private void search_Closed(object sender, EventArgs e)
		{
			this.search.SearchDone -= this.search_SearchDone;
			this.search.RadioButtonChecked -= this.search_RadioButtonChecked;
			this.search.SearchDone += this.search_SearchDone;
			this.search.ItemsSource = string.Empty;
		}

		/// <summary>
		/// Called when the client search popup finishes. On success it copies the picked client's
		/// codes into the focused basket row; in every case it hides and resets the popup.
		/// </summary>
		private void search_SearchDone(bool completedWork)
		{
			try
			{
				if (completedWork)
				{
					// Removing before adding keeps a single SearchDone subscription however often
					// this runs.
					this.search.SearchDone -= this.search_SearchDone;
					this.search.SearchDone += this.search_SearchDone;
					getClientlisttable getClientlisttable = this.search.TableView.DataControl.SelectedItem as getClientlisttable;
					if (getClientlisttable != null)
					{
						// OOWNCODE goes to COOWNCODE and FIBSACCT to FIBSACCT of the focused row.
						// Both row handles refer to the grid's focused row.
						this.grdBasketBreakup.SetCellValue(this.vwBasketBreakupPos.FocusedRowHandle, this.grdBasketBreakup.Columns["COOWNCODE"], getClientlisttable.OOWNCODE);
						this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["FIBSACCT"], getClientlisttable.FIBSACCT);
						this.grdBasketBreakup.Focus();
					}
				}
				this.search.Hide();
				this.search.ItemsSource = null;
				this.search.DataContext = null;
				completedWork = false;
				// Unsubscribing here pairs with the += in ButtonInfo_Click, so opening the popup
				// again does not stack radio handlers.
				this.search.RadioButtonChecked -= this.search_RadioButtonChecked;
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message + ex.Data, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Reacts to a radio button in the client search popup, using the button's caption as the
		/// command. Any caption except "Confirm" reloads the institutional client list.
		/// </summary>
		private void search_RadioButtonChecked(object sender, EventArgs e)
		{
			try
			{
				this.search.DataContext = null;
				this.search.ItemsSource = null;
				string text = string.Empty;
				string text2 = ((ContentControl)sender).Content.ToString();
				// A fresh master client is created on each click, and the completion handler is
				// attached to that new instance before the async call starts.
				this.mClientDt = ServiceFactory.CreateMasterClient();
				// Captions other than "Refresh" and "Confirm" fetch through this branch and
				// "Refresh" through the next. The "Confirm" caption starts no request.
				if (text2 != "Refresh" && text2 != "Confirm")
				{
					if (text2 == "All")
					{
						text = string.Empty;
					}
					this.mClientDt.GetInstitutionalClientCompleted += this.mClientDt_GetInstitutionalClientCompleted;
					this.mClientDt.GetInstitutionalClientAsync(text, "ClientSerch");
					// The loading panel stays visible until
					// mClientDt_GetInstitutionalClientCompleted fills the popup.
					this.search.GridControl.ShowLoadingPanel = true;
				}
				if (text2 == "Refresh")
				{
					if (text2 == "All")
					{
						text = string.Empty;
					}
					this.mClientDt.GetInstitutionalClientCompleted += this.mClientDt_GetInstitutionalClientCompleted;
					this.mClientDt.GetInstitutionalClientAsync(text, "ClientSerch");
					this.search.GridControl.ShowLoadingPanel = true;
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Passes the caption of the clicked radio button in frmSearch to SearchClick, which runs
		/// the search for that choice.
		/// </summary>
		private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
		{
			try
			{
				string text = string.Empty;
				text = string.Empty;
				text = ((ContentControl)sender).Content.ToString();
				this.SearchClick(text);
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Ticking the pick box sets BVOLATILITYFILE on every row in _ExchSpanMar and unlocks
		/// market date. Unticking clears the flag and each row's ErrorFlag.
		/// </summary>
		private void chkPickLTD_EditValueChanged(object sender, EditValueChangedEventArgs e)
		{
			// The bound-items check applies only to ticking. Unticking, or ticking with nothing
			// bound, takes the clearing branch.
			bool flag = (bool)e.NewValue && this.grdBasketBreakup.ItemsSource != null;
			ExchSpanMarginSC exchSpanMarginSC;
			if (flag)
			{
				foreach (ExchSpanMarginSC exchSpanMarginSC2 in this._ExchSpanMar)
				{
					exchSpanMarginSC = exchSpanMarginSC2;
					exchSpanMarginSC.BVOLATILITYFILE = true;
					// Runs once per row, so market date stays locked when _ExchSpanMar is empty.
					this.gcMarketDate.AllowEditing = DefaultBoolean.True;
				}
			}
			else
			{
				foreach (ExchSpanMarginSC exchSpanMarginSC3 in this._ExchSpanMar)
				{
					exchSpanMarginSC = exchSpanMarginSC3;
					exchSpanMarginSC.BVOLATILITYFILE = false;
					exchSpanMarginSC.ErrorFlag = string.Empty;
				}
			}
			// Rebinding to _ExchSpanMar shows the changed flags. It also makes that collection the
			// grid's source even if something else was bound before.
			this.grdBasketBreakup.ItemsSource = null;
			this.grdBasketBreakup.ItemsSource = this._ExchSpanMar;
		}

		/// <summary>
		/// Attaches a file to the focused row's CCERTIFICATESUB column, which is the first of five
		/// file columns. Each file column's handler moves focus to the next: CCERTIFICATESUB,
		/// CORDERBY, CNINERESON, CDEPOSITORY, TCEXCHMARGINFILE, then ErrorFlag.
		/// </summary>
		private void ctxtSSO3FileName_DefaultButtonClick(object sender, RoutedEventArgs e)
		{
			ExchSpanMarginSC exchSpanMarginSC = this.vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
			if (exchSpanMarginSC != null)
			{
				ExchSpanMarginSC exchSpanMarginSC2 = this.grdBasketBreakup.SelectedItem as ExchSpanMarginSC;
				if (!(exchSpanMarginSC2 == null))
				{
					Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
					UploadControl uploadControl = new UploadControl();
					openFileDialog.Multiselect = false;
					openFileDialog.Filter = "(*.*)|*.*";
					bool flag6 = false;
					// The picker opens only when the column holds no path to an existing file. If
					// the user cancels, flag6 becomes true and the upload is skipped.
					if (string.IsNullOrWhiteSpace(exchSpanMarginSC2.CCERTIFICATESUB) || !File.Exists(exchSpanMarginSC2.CCERTIFICATESUB))
					{
						bool? flag4 = openFileDialog.ShowDialog();
						flag6 = flag4 != true;
					}
					if (!flag6)
					{
						// When the column already names an existing file, no dialog is shown and
						// that same file is uploaded again.
						if (!string.IsNullOrWhiteSpace(exchSpanMarginSC2.CCERTIFICATESUB) && File.Exists(exchSpanMarginSC2.CCERTIFICATESUB))
						{
							openFileDialog.FileName = exchSpanMarginSC2.CCERTIFICATESUB;
						}
						// tcOriginalPath keeps the local path, while the column takes whatever
						// UploadFile returns. The last argument names the source control for
						// UploadFile.
						exchSpanMarginSC2.tcOriginalPath = openFileDialog.FileName;
						exchSpanMarginSC2.CCERTIFICATESUB = base.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, uploadControl, "ctxtSSO3FileName");
						base.IsLoading = true;
					}
					// The cell is written even after a cancel, with the column's unchanged value,
					// so focus still advances to CORDERBY.
					this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CCERTIFICATESUB"], exchSpanMarginSC2.CCERTIFICATESUB);
					this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["CORDERBY"];
					base.IsLoading = false;
				}
			}
		}

		/// <summary>
		/// Same pick-and-upload flow for CORDERBY, which then moves focus to CNINERESON. Unlike its
		/// siblings, it runs only once mClient exists, which DateSearchClick_Click creates. It
		/// checks only the grid's selected row, not the view's.
		/// </summary>
		private void ctxtSSO3FileName1_DefaultButtonClick(object sender, RoutedEventArgs e)
		{
			if (this.mClient != null)
			{
				ExchSpanMarginSC exchSpanMarginSC = this.grdBasketBreakup.SelectedItem as ExchSpanMarginSC;
				if (!(exchSpanMarginSC == null))
				{
					Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
					UploadControl uploadControl = new UploadControl();
					openFileDialog.Multiselect = false;
					openFileDialog.Filter = "(*.*)|*.*";
					bool flag5 = false;
					if (string.IsNullOrWhiteSpace(exchSpanMarginSC.CORDERBY) || !File.Exists(exchSpanMarginSC.CORDERBY))
					{
						bool? flag3 = openFileDialog.ShowDialog();
						flag5 = flag3 != true;
					}
					if (!flag5)
					{
						if (!string.IsNullOrWhiteSpace(exchSpanMarginSC.CORDERBY) && File.Exists(exchSpanMarginSC.CORDERBY))
						{
							openFileDialog.FileName = exchSpanMarginSC.CORDERBY;
						}
						exchSpanMarginSC.tcOriginalPath = openFileDialog.FileName;
						exchSpanMarginSC.CORDERBY = base.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, uploadControl, "ctxtSSO3FileName1");
						base.IsLoading = true;
					}
					this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CORDERBY"], exchSpanMarginSC.CORDERBY);
					this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["CNINERESON"];
					base.IsLoading = false;
				}
			}
		}

		/// <summary>
		/// Same pick-and-upload flow for CNINERESON; afterwards focus moves to CDEPOSITORY.
		/// </summary>
		private void ctxtSSO3FileName2_DefaultButtonClick(object sender, RoutedEventArgs e)
		{
			ExchSpanMarginSC exchSpanMarginSC = this.vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
			if (exchSpanMarginSC != null)
			{
				ExchSpanMarginSC exchSpanMarginSC2 = this.grdBasketBreakup.SelectedItem as ExchSpanMarginSC;
				if (!(exchSpanMarginSC2 == null))
				{
					Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
					UploadControl uploadControl = new UploadControl();
					openFileDialog.Multiselect = false;
					openFileDialog.Filter = "(*.*)|*.*";
					bool flag6 = false;
					if (string.IsNullOrWhiteSpace(exchSpanMarginSC2.CNINERESON) || !File.Exists(exchSpanMarginSC2.CNINERESON))
					{
						bool? flag4 = openFileDialog.ShowDialog();
						flag6 = flag4 != true;
					}
					if (!flag6)
					{
						if (!string.IsNullOrWhiteSpace(exchSpanMarginSC2.CNINERESON) && File.Exists(exchSpanMarginSC2.CNINERESON))
						{
							openFileDialog.FileName = exchSpanMarginSC2.CNINERESON;
						}
						exchSpanMarginSC2.tcOriginalPath = openFileDialog.FileName;
						exchSpanMarginSC2.CNINERESON = base.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, uploadControl, "ctxtSSO3FileName2");
						base.IsLoading = true;
					}
					this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CNINERESON"], exchSpanMarginSC2.CNINERESON);
					this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["CDEPOSITORY"];
					base.IsLoading = false;
				}
			}
		}

		/// <summary>
		/// Same pick-and-upload flow for CDEPOSITORY; afterwards focus moves to TCEXCHMARGINFILE.
		/// </summary>
		private void ctxtSSO3FileName3_DefaultButtonClick(object sender, RoutedEventArgs e)
		{
			ExchSpanMarginSC exchSpanMarginSC = this.vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
			if (exchSpanMarginSC != null)
			{
				ExchSpanMarginSC exchSpanMarginSC2 = this.grdBasketBreakup.SelectedItem as ExchSpanMarginSC;
				if (!(exchSpanMarginSC2 == null))
				{
					Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
					UploadControl uploadControl = new UploadControl();
					openFileDialog.Multiselect = false;
					openFileDialog.Filter = "(*.*)|*.*";
					bool flag6 = false;
					if (string.IsNullOrWhiteSpace(exchSpanMarginSC2.CDEPOSITORY) || !File.Exists(exchSpanMarginSC2.CDEPOSITORY))
					{
						bool? flag4 = openFileDialog.ShowDialog();
						flag6 = flag4 != true;
					}
					if (!flag6)
					{
						if (!string.IsNullOrWhiteSpace(exchSpanMarginSC2.CDEPOSITORY) && File.Exists(exchSpanMarginSC2.CDEPOSITORY))
						{
							openFileDialog.FileName = exchSpanMarginSC2.CDEPOSITORY;
						}
						exchSpanMarginSC2.tcOriginalPath = openFileDialog.FileName;
						exchSpanMarginSC2.CDEPOSITORY = base.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, uploadControl, "ctxtSSO3FileName3");
						base.IsLoading = true;
					}
					this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CDEPOSITORY"], exchSpanMarginSC2.CDEPOSITORY);
					this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["TCEXCHMARGINFILE"];
					base.IsLoading = false;
				}
			}
		}

		/// <summary>
		/// Same pick-and-upload flow for TCEXCHMARGINFILE, the last file column; afterwards focus
		/// moves to ErrorFlag.
		/// </summary>
		private void ctxtDeliveryFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
		{
			ExchSpanMarginSC exchSpanMarginSC = this.vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
			if (exchSpanMarginSC != null)
			{
				ExchSpanMarginSC exchSpanMarginSC2 = this.grdBasketBreakup.SelectedItem as ExchSpanMarginSC;
				if (!(exchSpanMarginSC2 == null))
				{
					Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
					UploadControl uploadControl = new UploadControl();
					openFileDialog.Multiselect = false;
					openFileDialog.Filter = "(*.*)|*.*";
					bool flag6 = false;
					if (string.IsNullOrWhiteSpace(exchSpanMarginSC2.TCEXCHMARGINFILE) || !File.Exists(exchSpanMarginSC2.TCEXCHMARGINFILE))
					{
						bool? flag4 = openFileDialog.ShowDialog();
						flag6 = flag4 != true;
					}
					if (!flag6)
					{
						if (!string.IsNullOrWhiteSpace(exchSpanMarginSC2.TCEXCHMARGINFILE) && File.Exists(exchSpanMarginSC2.TCEXCHMARGINFILE))
						{
							openFileDialog.FileName = exchSpanMarginSC2.TCEXCHMARGINFILE;
						}
						exchSpanMarginSC2.tcOriginalPath = openFileDialog.FileName;
						exchSpanMarginSC2.TCEXCHMARGINFILE = base.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, uploadControl, "ctxtDeliveryFileName");
						base.IsLoading = true;
					}
					this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["TCEXCHMARGINFILE"], exchSpanMarginSC2.TCEXCHMARGINFILE);
					this.vwBasketBreakupPos.DataControl.CurrentColumn = this.grdBasketBreakup.Columns["ErrorFlag"];
					base.IsLoading = false;
				}
			}
		}

		/// <summary>
		/// Builds the popup's columns and attaches the radio handler before showing it.
		/// search_SearchDone removes that handler again, which keeps the pair balanced.
		/// </summary>
		private void ButtonInfo_Click(object sender, RoutedEventArgs e)
		{
			this.SearchGridColumnGenerator();
			this.search.RadioButtonChecked += this.search_RadioButtonChecked;
			this.search.ShowDialog();
		}

		/// <summary>
		/// Re-subscribes SearchDone because frmSearch_SearchDone removes itself as its first step.
		/// Without this, a second search would never reach the grid.
		/// </summary>
		private void frmSearch_Closed(object sender, EventArgs e)
		{
			try
			{
				this.frmSearch.SearchDone += this.frmSearch_SearchDone;
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Called when the frmSearch client popup finishes. It fills the focused row's client
		/// columns from the selected ModClientMTC.
		/// </summary>
		private void frmSearch_SearchDone(bool completedWork)
		{
			try
			{
				this.frmSearch.SearchDone -= this.frmSearch_SearchDone;
				if (completedWork)
				{
					ModClientMTC modClientMTC = this.frmSearch.GridControl.SelectedItem as ModClientMTC;
					if (modClientMTC != null)
					{
						completedWork = false;
						// An empty AccountCode counts as no selection: a message points at
						// CCLIENTCODE and no cell is written. The edit is still committed and the
						// popup hidden.
						if (modClientMTC.AccountCode == "")
						{
							MessageHelper.Show("No record has been selected.", "Invalid Data", true, this.grdBasketBreakup, this.grdBasketBreakup.Columns["CCLIENTCODE"]);
						}
						else
						{
							// tcClientCode and tcInternalClientCode keep the chosen client for
							// later use. CSAUDATYPE is filled from tcTransactionCode, not from the
							// search result.
							this.tcClientCode = modClientMTC.AccountCode;
							this.tcInternalClientCode = modClientMTC.Code;
							this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CCLIENTCODE"], modClientMTC.AccountCode);
							this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CCLIENTNAME"], modClientMTC.AccountName);
							this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CBRCODE"], modClientMTC.BranchCode);
							this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["COLDCLIENTID"], modClientMTC.AccountCode);
							this.grdBasketBreakup.SetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CSAUDATYPE"], this.tcTransactionCode);
							// Opening the NDISPLAYQTY editor is queued on the dispatcher. It
							// therefore runs after CommitEditing and Hide below, so the commit
							// does not close the new editor.
							MyExtendedMethods.BeginInvoke(base.Dispatcher, new Action(delegate()
							{
								this.vwBasketBreakupPos.ShowEditor("NDISPLAYQTY");
							}));
						}
						this.vwBasketBreakupPos.CommitEditing();
						this.frmSearch.Hide();
					}
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Pressing Enter commits the cell being edited, so its value reaches the bound row before
		/// focus moves.
		/// </summary>
		private void vwBasketBreakupPos_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Return)
			{
				this.vwBasketBreakupPos.CommitEditing();
			}
		}

		/// <summary>
		/// Clears the grid and, for most options, asks the system support service for exchange
		/// import rows on the chosen transaction date.
		/// </summary>
		private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
		{
			// Option braddonpart22432 only clears the grid and sets IsLoading; it starts no
			// service call here.
			if (this.OptionName == "braddonpart22432")
			{
				base.IsLoading = true;
				this.grdBasketBreakup.ItemsSource = null;
			}
			else
			{
				if (this.OptionName == "brImpindfile2406" || this.OptionName == "brImpindfile2407" || this.OptionName == "brImpindfile2424")
				{
					// For these three options the date must fall between the company's start and
					// end dates. If it does not, the method returns before the grid is touched.
					if (!Helper.DateCheck(this.dtTransaction, this.dtTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
					{
						return;
					}
				}
				base.IsLoading = true;
				this.grdBasketBreakup.ItemsSource = null;
				// Takes the first ten characters of the date's default string and reads them as
				// dd/MM/yyyy, e.g. "07/03/2024 00:00:00" gives 7 March 2024. A current culture
				// that formats dates differently makes ParseExact throw.
				DateTime parsedate = DateTime.ParseExact(Convert.ToString(this.dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
				// A new client is created per click and mClient keeps it, which also enables
				// ctxtSSO3FileName1_DefaultButtonClick.
				// mClient_getImportExchangeTransdateCompleted receives the result for the date and
				// OptionName passed.
				this.mClient = ServiceFactory.CreateSystemSupportClient();
				this.mClient.getImportExchangeTransdateCompleted += this.mClient_getImportExchangeTransdateCompleted;
				this.mClient.getImportExchangeTransdateAsync(parsedate, this.OptionName, null);
			}
		}
	}
}
