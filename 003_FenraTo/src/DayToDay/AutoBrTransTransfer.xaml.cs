/*
 * Checks and splits edits to transferred trade rows across two grids: a source grid
 * (grdAutoBrTransTrf) and an edit grid (grdCliTrnEdit). Under the "brDailyPurch87" option,
 * double-clicking a source row marks it "U" and copies it into the edit grid. Each edit is then
 * checked for zero or odd-lot quantity, client code and net-rate limits. If the quantities entered
 * fall short of the marked source row's quantity, a new edit row is added for the remainder. Under
 * other options, the space key and the status combo box mark rows "U" (selected) or "A" instead.
 * Changing the date clears the exchange/book lookup and reloads it.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;
namespace FenraTo.DayToDay
{
	public partial class AutoBrTransTransfer : BaseControl, IBaseControl, IComponentConnector
	{
		/// <summary>
		/// Runs when focus leaves the NQUANTITY column and checks the value the user just left, so
		/// a bad quantity reopens its editor instead of letting the user move on.
		/// </summary>
		private void grdCliTrnEdit_CurrentColumnChanged(object sender, DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs e)
		{
			try
			{
				if (this.OptionName == "brDailyPurch87")
				{
					// Only handles of zero or above are checked; negative DevExpress handles do
					// not point at data rows.
					if (this.vwCliTrnEdit.FocusedRowHandle > 0 || this.vwCliTrnEdit.FocusedRowHandle == 0)
					{
						ModAutoBrTransTransfer row = this.vwCliTrnEdit.FocusedRowData.Row as ModAutoBrTransTransfer;
						List<ModAutoBrTransTransfer> items = this.grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>;
						// The source row marked "U" by the double-click handler is the template
						// for limits. If no row is marked, indexing [0] throws and the catch shows
						// the message.
						ModAutoBrTransTransfer rootRow = items.Where((ModAutoBrTransTransfer p) => p.RowState.Equals("U")).ToList<ModAutoBrTransTransfer>()[0];
						int num = this.vwCliTrnEdit.FocusedRowHandle;
						string fieldName = e.OldColumn.FieldName;
						if (fieldName != null && fieldName == "NQUANTITY")
						{
							double num2 = Convert.ToDouble(this.grdCliTrnEdit.GetCellValue(num, "NQUANTITY"));
							if (num2 == 0.0)
							{
								MessageHelper.Show("Quantity cannot be 0", "Quantity Problem");
								// The editor is reopened through the dispatcher so it runs after
								// the grid finishes its current column change and the focus move
								// does not override it.
								this.Dispatcher.BeginInvoke(delegate
								{
									this.vwCliTrnEdit.ShowEditor("NQUANTITY");
								});
							}
							else
							{
								// The double negations reduce to: book type code is none of C, O,
								// NW or ML. Only other book types must be whole multiples of the
								// tradeable lot.
								if (!(!(rootRow.CBOOKTYPECODE != "C") || !(rootRow.CBOOKTYPECODE != "O") || !(rootRow.CBOOKTYPECODE != "NW") || !(rootRow.CBOOKTYPECODE != "ML")))
								{
									int nTRADEABLELOT = rootRow.NTRADEABLELOT;
									double num3 = num2 / nTRADEABLELOT;
									// Example: quantity 150 with lot 100 gives 1.5; rounding gives
									// 2, leaving -0.5, so it is an odd lot. Quantity 200 gives
									// exactly 2 and passes.
									if (num3 - Math.Round(num3) != 0.0)
									{
										MessageHelper.Show("Quantity Specified is Odd Lot Quantity", "Quantity Problem");
										this.Dispatcher.BeginInvoke(delegate
										{
											this.vwCliTrnEdit.ShowEditor("NQUANTITY");
										});
									}
								}
							}
						}
					}
				}
			}
			catch (Exception ex)
			{
				MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Handles a committed cell edit in the edit grid, by column. A client code triggers a
		/// server lookup. A quantity may split off a remainder row. A net rate is checked against
		/// brokerage limits.
		/// </summary>
		private void vwCliTrnEdit_CellvalueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
		{
			try
			{
				string text = string.Empty;
				int focusedRowHandle = this.vwCliTrnEdit.FocusedRowHandle;
				if (this.grdCliTrnEdit.ItemsSource != null)
				{
					ModAutoBrTransTransfer row = this.vwCliTrnEdit.FocusedRowData.Row as ModAutoBrTransTransfer;
					List<ModAutoBrTransTransfer> items = this.grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>;
					ModAutoBrTransTransfer rootRow = items.Where((ModAutoBrTransTransfer p) => p.RowState.Equals("U")).ToList<ModAutoBrTransTransfer>()[0];
					string fieldName = e.Column.FieldName;
					if (fieldName == "CCLIENTCODE")
					{
						// An empty client code only sets lcErrorOccured and warns; no lookup is
						// made.
						if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
						{
							text = Convert.ToString(e.Value);
							// lbcalledfromsearch suppresses the lookup when the value came from
							// the search path rather than typing.
							if (!string.IsNullOrWhiteSpace(text) && !this.lbcalledfromsearch)
							{
								this.Checkclient(text, row);
							}
						}
						else
						{
							this.lcErrorOccured = true;
							MessageHelper.Show("Client Code cannot be left Empty");
						}
					}
					else if (fieldName == "NQUANTITY")
					{
						if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
						{
							// Here only book types C and O skip the lot check, unlike the
							// column-change handler, which also skips NW and ML.
							if (!(rootRow.CBOOKTYPECODE.Equals("C") || rootRow.CBOOKTYPECODE.Equals("O")))
							{
								int nTRADEABLELOT = rootRow.NTRADEABLELOT;
								double num = Convert.ToDouble(e.Value) / nTRADEABLELOT;
								if (num - Math.Round(num) != 0.0)
								{
									// lbQtyfail records the odd-lot failure, and returning early
									// stops the remainder split below from running on a bad
									// quantity.
									this.lbQtyfail = true;
									this.Dispatcher.BeginInvoke(delegate
									{
										this.vwCliTrnEdit.ShowEditor("NQUANTITY");
									});
									return;
								}
							}
							List<ModAutoBrTransTransfer> items2 = this.grdCliTrnEdit.ItemsSource as List<ModAutoBrTransTransfer>;
							// Edit-grid totals are compared with the absolute values of the source
							// row, because the source row stores quantities signed and the edit
							// rows hold them positive.
							double num2 = Convert.ToDouble(items2.Sum((ModAutoBrTransTransfer x) => x.NQUANTITY));
							double num3 = Convert.ToDouble(Math.Abs(rootRow.NQUANTITY));
							double num4 = Convert.ToDouble(items2.Sum((ModAutoBrTransTransfer x) => x.nLotQuantity));
							double num5 = Convert.ToDouble(Math.Abs(rootRow.nLotQuantity));
							// Example: source quantity -500 gives 500; edit rows summing to 300
							// produce a new row of 200. When the totals match or exceed the
							// source, no row is added.
							if (num3 > num2)
							{
								// The new row copies the source row but takes NTRANSACTION from
								// the focused edit row and resets NSUBTRANSACTION to 0. The lot
								// quantity gets its own remainder, figured the same way.
								items2.Add(new ModAutoBrTransTransfer
								{
									CCLIENTCODE = rootRow.CCLIENTCODE,
									CCLIENTNAME = rootRow.CCLIENTNAME,
									DSAUDADATE = rootRow.DSAUDADATE,
									CEXCHCODE = rootRow.CEXCHCODE,
									CBOOKTYPECODE = rootRow.CBOOKTYPECODE,
									CBOOKTYPE = rootRow.CBOOKTYPE,
									NSETTLEMENT = rootRow.NSETTLEMENT,
									COPERATION = rootRow.COPERATION,
									CORDERNUMBER = rootRow.CORDERNUMBER,
									CORDERTIME = rootRow.CORDERTIME,
									CTRADENUMBER = rootRow.CTRADENUMBER,
									CTRADETIME = rootRow.CTRADETIME,
									COLDCLIENTID = rootRow.COLDCLIENTID,
									CORIGNALTERMINAL = rootRow.CORIGNALTERMINAL,
									CSCRIPCODE = rootRow.CSCRIPCODE,
									CSCRIPNAME = rootRow.CSCRIPNAME,
									CINSTRUTYP = rootRow.CINSTRUTYP,
									NQUANTITY = num3 - num2,
									NBASEUNIT = rootRow.NBASEUNIT,
									CUNITOFTRADING = rootRow.CUNITOFTRADING,
									CUNITOFMEASUREMENT = rootRow.CUNITOFMEASUREMENT,
									NGENERALNUMERATOR = rootRow.NGENERALNUMERATOR,
									NGENERALDENOMINATOR = rootRow.NGENERALDENOMINATOR,
									NPRICENUMERATOR = rootRow.NPRICENUMERATOR,
									NPRICEDENOMINATOR = rootRow.NPRICEDENOMINATOR,
									NTRADEABLELOT = rootRow.NTRADEABLELOT,
									NMULTIPLIER = rootRow.NMULTIPLIER,
									NMARKETRATE = rootRow.NMARKETRATE,
									NFINAL_RAT1 = rootRow.NFINAL_RAT1,
									ORIGNALNFINAL_RAT1 = rootRow.ORIGNALNFINAL_RAT1,
									NTRANSACTION = row.NTRANSACTION,
									NSUBTRANSACTION = 0L,
									CBUYSELL = rootRow.CBUYSELL,
									NSTRIKEPRICE = rootRow.NSTRIKEPRICE,
									COPTIONTYPE = rootRow.COPTIONTYPE,
									NBROKPERCONTRACT = rootRow.NBROKPERCONTRACT,
									NPRODUCTCODE = rootRow.NPRODUCTCODE,
									CPRODUCTDESCRIPTION = rootRow.CPRODUCTDESCRIPTION,
									CBRANCHCODE = rootRow.CBRANCHCODE,
									cParent = rootRow.cParent,
									nLotQuantity = num5 - num4,
									RowState = "U"
								});
								// A plain List raises no change notifications, so the source is
								// cleared and reassigned to make the grid show the added row.
								this.grdCliTrnEdit.ItemsSource = null;
								this.grdCliTrnEdit.ItemsSource = items2;
								// Focus moves to the new last row and its client code editor
								// opens, so the user assigns the remainder to a client next.
								this.grdCliTrnEdit.View.FocusedRowHandle = items2.Count - 1;
								this.Dispatcher.BeginInvoke(delegate
								{
									this.vwCliTrnEdit.ShowEditor("CCLIENTCODE");
								});
							}
						}
					}
					else if (fieldName == "NFINAL_RAT1")
					{
						// A blank or zero rate skips every rate check.
						if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && Convert.ToDouble(e.Value) != 0.0)
						{
							if (Convert.ToDouble(e.Value) < 0.0)
							{
								MessageHelper.Show("Net Rate cannot be less than or Equal to Zero", "Net Rate Problem");
								return;
							}
							// For a row whose cParent is not "Y", a buy below market or a sell
							// above market warns of negative brokerage. For a row whose cParent is
							// "Y", the sides are reversed in the next check.
							if (((Convert.ToDouble(e.Value) < row.NMARKETRATE && row.CBUYSELL.Equals("B")) || (Convert.ToDouble(e.Value) > row.NMARKETRATE && row.CBUYSELL.Equals("S"))) && !row.cParent.Equals("Y"))
							{
								MessageHelper.Show("Net Rate will result in Negative Brokerage. Accept the Rate", "Negative Brokerage");
								return;
							}
							if ((Convert.ToDouble(e.Value) < row.NMARKETRATE && row.CBUYSELL.Equals("S") && row.cParent.Equals("Y")) || (Convert.ToDouble(e.Value) > row.NMARKETRATE && row.CBUYSELL.Equals("B") && row.cParent.Equals("Y")))
							{
								MessageHelper.Show("Net Rate will result in Negative Brokerage. Accept the Rate", "Negative Brokerage");
								return;
							}
							// Example with market rate 100 and tnMaxbrokallowed 2.5: a buy above
							// 102.5 or a sell below 97.5 warns. These checks only warn; the
							// entered rate stays in the cell.
							if (row.CBUYSELL.Equals("B"))
							{
								if (Convert.ToDouble(e.Value) > row.NMARKETRATE * this.tnMaxbrokallowed / 100.0 + row.NMARKETRATE)
								{
									MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Maximum Brokerage Problem");
								}
							}
							else
							{
								if (Convert.ToDouble(e.Value) < row.NMARKETRATE - row.NMARKETRATE * (this.tnMaxbrokallowed / 100.0))
								{
									MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Maximum Brokerage Problem");
								}
							}
						}
					}
				}
			}
			catch (Exception ex)
			{
				MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Starts an asynchronous client lookup for the given code and row, with the date from
		/// dtTransDt and the recalculation box as 1 or 0. A new service client is created on each
		/// call, and its completion handler is attached before the request so the result reaches
		/// this control.
		/// </summary>
		private void Checkclient(string tcclientcode, ModAutoBrTransTransfer loRow)
		{
			try
			{
				if (!this.lbcalledfromsearch)
				{
					DateTime dateTime = this.dtTransDt.DateTime;
					this.loWebSrv = ServiceFactory.CreateDayToDayClient();
					this.loWebSrv.getBrTrnClientlisttableCompleted += new EventHandler<getBrTrnClientlisttableCompletedEventArgs>(this.loWebSrv_getBrTrnClientlisttableCompleted);
					this.loWebSrv.getBrTrnClientlisttableAsync(this.CashString, this.FoString, "ClientCall", this.OptionName + "~Grid", dateTime, tcclientcode, this.nchkReCal.IsChecked.GetValueOrDefault() ? 1 : 0, loRow, "ClientCall");
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Except under "brInstutionZoom", records the current date as dtTempDate, then clears and
		/// reloads the exchange/book lookup for that date.
		/// </summary>
		private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
		{
			if (this.OptionName != "brInstutionZoom")
			{
				this.dtTempDate = this.dtTransDt.DateTime;
				this.leExchBookType.ItemsSource = null;
				this.leExchBookType.Text = string.Empty;
				this.leExchBookTypeLoad();
			}
		}
		/// <summary>
		/// Reloads the exchange/book lookup only when the date differs from the last one recorded,
		/// then records the new date so the same date does not reload again.
		/// </summary>
		private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
		{
			if (this.dtTempDate != this.dtTransDt.DateTime)
			{
				this.dtTempDate = this.dtTransDt.DateTime;
				this.leExchBookTypeLoad();
			}
		}
		/// <summary>
		/// Clears the dependent lookups when the date has changed, but leaves dtTempDate as it is.
		/// That way LostFocus still sees the change and reloads.
		/// </summary>
		private void dtTransDt_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
		{
			if (this.dtTempDate != this.dtTransDt.DateTime)
			{
				this.leExchBookType.ItemsSource = null;
				this.leClAccount.Text = (this.leScrip.Text = (this.leExchBookType.Text = string.Empty));
			}
		}
		/// <summary>
		/// Under "brDailyPurch87", makes the double-clicked source row the only one marked "U",
		/// then loads one positive-quantity copy of it into the edit grid.
		/// </summary>
		private void vwAutoBrTransTrf_Doubleclick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
		{
			try
			{
				if (this.OptionName == "brDailyPurch87")
				{
					if (this.vwAutoBrTransTrf.FocusedRowHandle > 0 || this.vwAutoBrTransTrf.FocusedRowHandle == 0)
					{
						List<ModAutoBrTransTransfer> list = new List<ModAutoBrTransTransfer>();
						if (this.grdAutoBrTransTrf.ItemsSource != null)
						{
							list = (this.grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>);
						}
						if (list.Count > 0)
						{
							foreach (ModAutoBrTransTransfer current in list)
							{
								// Rows marked "U" or "UA" are demoted to "A", so at most one
								// source row stays "U" for the edit handlers to find.
								if (current.RowState == "U" || current.RowState == "UA")
								{
									current.RowState = "A";
								}
							}
						}
						ModAutoBrTransTransfer modAutoBrTransTransfer = this.grdAutoBrTransTrf.CurrentItem as ModAutoBrTransTransfer;
						modAutoBrTransTransfer.RowState = "U";
						// The two system client codes cannot be edited: the row goes back to "A"
						// and the edit grid is emptied.
						if (modAutoBrTransTransfer.CCLIENTCODE.Trim().Equals("SYS75") || modAutoBrTransTransfer.CCLIENTCODE.Trim().Equals("SYS72"))
						{
							modAutoBrTransTransfer.RowState = "A";
							this.grdCliTrnEdit.ItemsSource = null;
							MessageHelper.Show("Stock Exchange Code cannot be selected for Edition", "Stock Exchange Problem");
						}
						else
						{
							List<ModAutoBrTransTransfer> list2 = new List<ModAutoBrTransTransfer>();
							list2.Add(new ModAutoBrTransTransfer
							{
								CCLIENTCODE = modAutoBrTransTransfer.CCLIENTCODE,
								CCLIENTNAME = modAutoBrTransTransfer.CCLIENTNAME,
								NQUANTITY = Math.Abs(modAutoBrTransTransfer.NQUANTITY),
								DSAUDADATE = modAutoBrTransTransfer.DSAUDADATE,
								CEXCHCODE = modAutoBrTransTransfer.CEXCHCODE,
								CBOOKTYPECODE = modAutoBrTransTransfer.CBOOKTYPECODE,
								CBOOKTYPE = modAutoBrTransTransfer.CBOOKTYPE,
								NSETTLEMENT = modAutoBrTransTransfer.NSETTLEMENT,
								COPERATION = modAutoBrTransTransfer.COPERATION,
								CORDERNUMBER = modAutoBrTransTransfer.CORDERNUMBER,
								CORDERTIME = modAutoBrTransTransfer.CORDERTIME,
								CTRADENUMBER = modAutoBrTransTransfer.CTRADENUMBER,
								CTRADETIME = modAutoBrTransTransfer.CTRADETIME,
								COLDCLIENTID = modAutoBrTransTransfer.COLDCLIENTID,
								CORIGNALTERMINAL = modAutoBrTransTransfer.CORIGNALTERMINAL,
								CSCRIPCODE = modAutoBrTransTransfer.CSCRIPCODE,
								CSCRIPNAME = modAutoBrTransTransfer.CSCRIPNAME,
								CINSTRUTYP = modAutoBrTransTransfer.CINSTRUTYP,
								NBASEUNIT = modAutoBrTransTransfer.NBASEUNIT,
								CUNITOFTRADING = modAutoBrTransTransfer.CUNITOFTRADING,
								CUNITOFMEASUREMENT = modAutoBrTransTransfer.CUNITOFMEASUREMENT,
								NGENERALNUMERATOR = modAutoBrTransTransfer.NGENERALNUMERATOR,
								NGENERALDENOMINATOR = modAutoBrTransTransfer.NGENERALDENOMINATOR,
								NPRICENUMERATOR = modAutoBrTransTransfer.NPRICENUMERATOR,
								NPRICEDENOMINATOR = modAutoBrTransTransfer.NPRICEDENOMINATOR,
								NTRADEABLELOT = modAutoBrTransTransfer.NTRADEABLELOT,
								NMULTIPLIER = modAutoBrTransTransfer.NMULTIPLIER,
								NMARKETRATE = modAutoBrTransTransfer.NMARKETRATE,
								NFINAL_RAT1 = modAutoBrTransTransfer.NFINAL_RAT1,
								ORIGNALNFINAL_RAT1 = modAutoBrTransTransfer.ORIGNALNFINAL_RAT1,
								NTRANSACTION = modAutoBrTransTransfer.NTRANSACTION,
								NSUBTRANSACTION = modAutoBrTransTransfer.NSUBTRANSACTION,
								CBUYSELL = modAutoBrTransTransfer.CBUYSELL,
								NSTRIKEPRICE = modAutoBrTransTransfer.NSTRIKEPRICE,
								COPTIONTYPE = modAutoBrTransTransfer.COPTIONTYPE,
								NBROKPERCONTRACT = modAutoBrTransTransfer.NBROKPERCONTRACT,
								NPRODUCTCODE = modAutoBrTransTransfer.NPRODUCTCODE,
								CPRODUCTDESCRIPTION = modAutoBrTransTransfer.CPRODUCTDESCRIPTION,
								CBRANCHCODE = modAutoBrTransTransfer.CBRANCHCODE,
								cParent = modAutoBrTransTransfer.cParent,
								nLotQuantity = Math.Abs(modAutoBrTransTransfer.nLotQuantity),
								RowState = "U"
							});
							this.grdCliTrnEdit.ItemsSource = null;
							this.grdCliTrnEdit.ItemsSource = list2;
							this.Dispatcher.BeginInvoke(delegate
							{
								this.vwCliTrnEdit.ShowEditor("CCLIENTCODE");
							});
						}
					}
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Outside "brDailyPurch87", the space key toggles selection on the current row and on
		/// every row with the same client, side, scrip, option type, strike and book type.
		/// </summary>
		private void vwAutoBrTransTrf_KeyDown(object sender, KeyEventArgs e)
		{
			if (this.grdAutoBrTransTrf.ItemsSource != null && e.Key == Key.Space && this.OptionName != "brDailyPurch87")
			{
				List<ModAutoBrTransTransfer> items = this.grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>;
				ModAutoBrTransTransfer row = this.grdAutoBrTransTrf.CurrentItem as ModAutoBrTransTransfer;
				List<ModAutoBrTransTransfer> list = items.Where((ModAutoBrTransTransfer p) => p.CCLIENTCODE == row.CCLIENTCODE && p.CBUYSELL == row.CBUYSELL && p.CSCRIPNAME == row.CSCRIPNAME && p.COPTIONTYPE == row.COPTIONTYPE && p.NSTRIKEPRICE == row.NSTRIKEPRICE && p.CBOOKTYPECODE == row.CBOOKTYPECODE).ToList<ModAutoBrTransTransfer>();
				if (list != null)
				{
					foreach (ModAutoBrTransTransfer current in list)
					{
						// Deselecting also clears the replacement client, branch and product codes
						// set on the row.
						if (current.RowState == "U" || current.RowState == "UA")
						{
							current.RowState = "A";
							current.CREPLACECODE = string.Empty;
							current.CREPLACEBRCODE = string.Empty;
							current.NREPLACEPRODCODE = 0;
						}
						else
						{
							current.RowState = "U";
						}
					}
				}
				// Under "brDailyPurch830", buy and sell totals are recomputed from the "U" rows.
				// Positive quantities count as buys and negative ones as sells, so the sell total
				// stays negative. Example: selected rows of 100, 50 and -30 show 150.00 and
				// -30.00.
				if (this.OptionName == "brDailyPurch830")
				{
					double lcbuy = items.Where((ModAutoBrTransTransfer p) => p.NQUANTITY > 0.0 && p.RowState == "U").Select((ModAutoBrTransTransfer p) => p.NQUANTITY).Sum();
					double lcsell = items.Where((ModAutoBrTransTransfer p) => p.NQUANTITY < 0.0 && p.RowState == "U").Select((ModAutoBrTransTransfer p) => p.NQUANTITY).Sum();
					this.laygrpAccDetails.DataContext = new ModAutoBrTransTransfer
					{
						lcbuy = string.Format("{0:#,##0.00}", lcbuy),
						lcsell = string.Format("{0:#,##0.00}", lcsell)
					};
				}
			}
		}
		/// <summary>
		/// Marks rows by a status code: every visible row is first reset to "A". Then "B" selects
		/// buy rows, "S" selects sell rows and "M" selects all. Any other code leaves every row
		/// unselected.
		/// </summary>
		private void GridModify(string RowState)
		{
			for (int i = 0; i < this.grdAutoBrTransTrf.VisibleRowCount; i++)
			{
				ModAutoBrTransTransfer modAutoBrTransTransfer = this.grdAutoBrTransTrf.GetRow(i) as ModAutoBrTransTransfer;
				modAutoBrTransTransfer.RowState = "A";
				if ((RowState == "B" && modAutoBrTransTransfer.CBUYSELL == "B") || (RowState == "S" && modAutoBrTransTransfer.CBUYSELL == "S") || RowState == "M")
				{
					modAutoBrTransTransfer.RowState = "U";
				}
			}
		}
		private void cboSelStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			List<ModAutoBrTransTransfer> list = new List<ModAutoBrTransTransfer>();
			list = (this.grdAutoBrTransTrf.ItemsSource as List<ModAutoBrTransTransfer>);
			if (this.grdAutoBrTransTrf.ItemsSource != null)
			{
				// Str1 of the chosen combo item is the status code passed to GridModify.
				string str = ((tblld)this.cboSelStatus.SelectedItem).Str1;
				this.GridModify(str);
			}
		}
		private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
		{
			this.ExchDetail();
		}
		private void leTrfClAccount_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
		}
		private void leScrip_PopupClosed(object sender, ClosePopupEventArgs e)
		{
		}
		/// <summary>
		/// Converts a trade quantity into lot or unit terms based on the row's trimmed operation
		/// code. Unlisted codes return 0, and any exception is logged and also returns 0.
		/// </summary>
		public double getQuantity(double tnQuantity, ModAutoBrTransTransfer loRow)
		{
			double result;
			try
			{
				double num = 0.0;
				string cOPERATION = loRow.COPERATION.Trim();
				switch (cOPERATION)
				{
				case "X":
				case "XC":
				case "E":
				case "UC":
				case "FX":
					num = this.Qtytounitconversion(tnQuantity, loRow.CUNITOFTRADING, loRow.CUNITOFMEASUREMENT, loRow.NBASEUNIT);
					break;
				// Example: quantity 10 with general denominator 1, numerator 1 and tradeable lot
				// 50 gives 10 * 1 / (1 * 50) = 0.2.
				case "M":
				case "MC":
				case "MG":
				case "MS":
					num = tnQuantity * (double)loRow.NGENERALDENOMINATOR / (double)(loRow.NGENERALNUMERATOR * loRow.NTRADEABLELOT);
					break;
				// Like the M group, but the quantity is also scaled by the price denominator over
				// the price numerator.
				case "U":
				case "UT":
					num = tnQuantity * (double)loRow.NGENERALDENOMINATOR * (double)loRow.NPRICEDENOMINATOR / (double)(loRow.NGENERALNUMERATOR * loRow.NTRADEABLELOT * loRow.NPRICENUMERATOR);
					break;
				}
				result = num;
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
				result = 0.0;
			}
			return result;
		}
	}
}
