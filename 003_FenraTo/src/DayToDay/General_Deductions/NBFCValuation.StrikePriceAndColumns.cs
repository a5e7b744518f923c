/*
 * Loads strike-price data and sets up the result grids for the NBFC valuation screen.
 * PrepareExchangeOption turns the exchange/book-type selection text into SQL filter fragments.
 * getStrikePriceData and leScrip_LostFocus send those fragments to the day-to-day and query
 * services, and a non-zero bonus multiplier makes ntxtBonusMulti_LostFocus call
 * getStrikePriceDtls. Every service call sets IsLoading, creates a fresh client, attaches its
 * Completed handler and starts the async call, so the results arrive in separate handlers.
 * CheckSettlement copies at most two ticked settlements from each of two lists into instance
 * fields. GridColumGenerator builds grid columns from parallel pipe-delimited strings chosen by
 * report option.
 */
using System;
using System.Collections.Generic;
using System.Linq;
namespace FenraTo.DayToDay.General_Deductions
{
	public partial class NBFCValuation : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector
	{
		/// <summary>
		/// Asks the day-to-day service to refresh strike prices for the scrip in leScrip, filtered
		/// by the exchange/book-type entries currently picked in cboExchangeBooktype.
		/// </summary>
		private void getStrikePriceData()
		{
			base.IsLoading = true;
			// A new client is created on every call, so the handler attached below sits on a fresh
			// proxy and fires once for this request instead of piling up across repeated
			// refreshes.
			this.DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
			int num = 14;
			// A null scrip text is sent as an empty string, so the request still goes out without
			// a scrip code.
			string tcScripCode = (this.leScrip.Text != null) ? this.leScrip.Text : string.Empty;
			bool flag = false;
			bool tlNoZeroQty = false;
			this.DaytoDaySrv.RefreshStrikePriceCompleted += new EventHandler<FenraTo.DayToDayProxy.RefreshStrikePriceCompletedEventArgs>(this.DaytoDaySrv_RefreshStrikePriceCompleted);
			// Both filters come from the same combo text: the "Sauda" fragment holds the entries
			// whose groups are outside FU/YF/YE/FB, and the "Fosauda" fragment holds only those
			// four groups. Either fragment may be empty.
			this.DaytoDaySrv.RefreshStrikePriceAsync(num, string.Empty, tcScripCode, string.Empty, string.Empty, string.Empty, string.Empty, this.PrepareExchangeOption("Sauda"), this.PrepareExchangeOption("Fosauda"), string.Empty, flag, tlNoZeroQty, null);
		}

		/// <summary>
		/// Each flag sets one toolbar button on btnbasic, where true enables and false disables, so
		/// callers give all three states at once.
		/// </summary>
		private void BtnEnableDisable(bool Refresh, bool Excel, bool Save)
		{
			this.btnbasic.EnableButton(AppControls.ButtonType.Refresh, Refresh);
			this.btnbasic.EnableButton(AppControls.ButtonType.Excel, Excel);
			this.btnbasic.EnableButton(AppControls.ButtonType.Save, Save);
		}

		/// <summary>
		/// Requests strike-price details for one exchange, book type, settlement and scrip. The
		/// reply is handled in DaytoDaySrv_getStrikePriceDtlsCompleted on a proxy created just for
		/// this call.
		/// </summary>
		private void getStrikePriceDtls(string tcExchange, string tcBookType, int tnSettlement, string tcScripCode)
		{
			base.IsLoading = true;
			this.DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
			this.DaytoDaySrv.getStrikePriceDtlsCompleted += new EventHandler<FenraTo.DayToDayProxy.getStrikePriceDtlsCompletedEventArgs>(this.DaytoDaySrv_getStrikePriceDtlsCompleted);
			this.DaytoDaySrv.getStrikePriceDtlsAsync(tcExchange, tcBookType, tnSettlement, tcScripCode, null);
		}

		/// <summary>
		/// Builds a SQL fragment from cboExchangeBooktype.Text for the table alias given. For alias
		/// "Sauda" with text "BSE-D-15;BSE-FU-7", only the first entry qualifies, and the result is
		/// " and ( ( Sauda.Exchcode = 'BSE' and Sauda.Egroup = 'D' and Sauda.Vallan = 15 ) ) ".
		/// Returns an empty string when no entry matches.
		/// </summary>
		private string PrepareExchangeOption(string _Alias)
		{
			string text = string.Empty;
			// Entries are separated by ';' and each is read as exchange-group-settlement with '-'
			// between the parts.
			string[] array = this.cboExchangeBooktype.Text.Split(new char[]
			{
				';'
			});
			if (array.Length > 0)
			{
				string[] array2 = array;
				for (int i = 0; i < array2.Length; i++)
				{
					string text2 = array2[i];
					string[] array3 = text2.Split(new char[]
					{
						'-'
					});
					// Entries with fewer than three parts are skipped. Any parts past the third
					// are ignored.
					if (array3.Length > 2)
					{
						// The alias is compared case-insensitively, so "sauda" also takes this
						// branch. Any other alias takes the else branch, which selects the
						// complementary set of groups.
						if (_Alias.ToUpperInvariant() == "SAUDA")
						{
							bool flag3 = array3[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && array3[1].Trim().ToUpperInvariant() != "YF" && array3[1].Trim().ToUpperInvariant() != "YE" && array3[1].Trim().ToUpperInvariant() != "FB";
							int vallan;
							// An entry whose settlement part does not parse as an int is dropped
							// without any message.
							if (flag3 && int.TryParse(array3[2].Trim(), out vallan))
							{
								// Single quotes are doubled so the codes stay inside their SQL
								// literals. The alias is inserted exactly as passed, so its casing
								// reaches the SQL unchanged.
								text = text + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[]
								{
									_Alias,
									array3[0].Trim().ToUpperInvariant().Replace("'", "''"),
									_Alias,
									array3[1].Trim().ToUpperInvariant().Replace("'", "''"),
									_Alias,
									vallan
								});
							}
						}
						else
						{
							// Non-"Sauda" aliases keep only the four groups that the "Sauda"
							// branch excludes, so one combo selection is split between the two
							// filters.
							bool flag4 = array3[1].Trim().ToUpperInvariant() == "FU" || array3[1].Trim().ToUpperInvariant() == "YF" || array3[1].Trim().ToUpperInvariant() == "YE" || array3[1].Trim().ToUpperInvariant() == "FB";
							int vallan;
							if (flag4 && int.TryParse(array3[2].Trim(), out vallan))
							{
								text = text + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[]
								{
									_Alias,
									array3[0].Trim().ToUpperInvariant().Replace("'", "''"),
									_Alias,
									array3[1].Trim().ToUpperInvariant().Replace("'", "''"),
									_Alias,
									vallan
								});
							}
						}
					}
				}
				if (text.Length > 0)
				{
					// Every clause ends with "or". Cutting the last two characters removes the
					// trailing one, and the remaining clauses are wrapped as one parenthesised
					// "and" condition.
					text = string.Format(" and ({0}) ", text.Substring(0, text.Length - 2));
				}
			}
			return text;
		}

		/// <summary>
		/// Copies up to two ticked settlements from _listSettlementEntity into the first/second
		/// exchange, book-type and settlement fields. It then does the same for cboExchBkSebimtf's
		/// ticked items into the Buy fields.
		/// </summary>
		private void CheckSettlement()
		{
			if (this._listSettlementEntity != null && this._listSettlementEntity.Count > 0)
			{
				// NSelect marks the settlements the user ticked; only those rows take part below.
				this._listselected = (from p in this._listSettlementEntity
				where p.NSelect.Equals(true)
				select p).ToList<Model.getSettlementMaster>();
			}
			if (this._listselected != null && this._listselected.Count > 0)
			{
				// With more than two ticked, the user gets a message and the method returns at
				// once, so the cboExchBkSebimtf list below is not processed either.
				if (this._listselected.Count > 2)
				{
					AppControls.MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", this.cboExchangeBooktype2);
					return;
				}
				// The second-settlement fields are cleared first, so with only one settlement
				// ticked they end up empty and 0.
				this.tcSecExchangecode = string.Empty;
				this.tcSecBooktypecode = string.Empty;
				this.tnSecSettlement = 0;
				for (int i = 0; i < this._listselected.Count; i++)
				{
					// The first ticked item fills the tcFirst* fields, and the second fills the
					// secondary fields.
					if (i == 0)
					{
						this.tcFirstExchange = this._listselected[i].EXCHCODE;
						this.tcFirstBookType = this._listselected[i].GROUPCODE;
						this.tnFirstSettlement = this._listselected[i].VALLAN;
					}
					if (i == 1)
					{
						this.tcSecExchangecode = this._listselected[i].EXCHCODE;
						// Chained assignment: the second item's GROUPCODE goes to both
						// tcSecBooktypecode and tcT1SqBooktypecode, and its VALLAN goes to both
						// tnSecSettlement and tnT1SqSettlement.
						NBFCValuation nbfcvaluation = this;
						string tcSecBooktypecode = this._listselected[i].GROUPCODE;
						this.tcT1SqBooktypecode = tcSecBooktypecode;
						nbfcvaluation.tcSecBooktypecode = tcSecBooktypecode;
						NBFCValuation nbfcvaluation2 = this;
						int num = this._listselected[i].VALLAN;
						this.tnT1SqSettlement = num;
						nbfcvaluation2.tnSecSettlement = num;
					}
				}
				this._Exch = string.Empty;
				this._Settlement = 0;
				Helper.ExchBookSettle(this.cboExchangeBooktype2, out this._Exch, out this._Exch, out this._Settlement, "");
			}
			// cboExchBkSebimtf.ItemsSource must hold a List<Model.getSettlementMaster>. Otherwise
			// the "as" cast gives null and the query throws ArgumentNullException. This list is
			// checked even when the first list had nothing ticked.
			this._listselected = (from p in this.cboExchBkSebimtf.ItemsSource as List<Model.getSettlementMaster>
			where p.NSelect.Equals(true)
			select p).ToList<Model.getSettlementMaster>();
			if (this._listselected != null && this._listselected.Count > 0)
			{
				// No return is needed here, because the else branch holds all the remaining work.
				if (this._listselected.Count > 2)
				{
					AppControls.MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", this.cboExchBkSebimtf);
				}
				else
				{
					for (int i = 0; i < this._listselected.Count; i++)
					{
						// Besides exchange, book type and settlement, the first Buy item also
						// supplies the operation and the PAYIN_DATE_F date.
						if (i == 0)
						{
							this.tcBuyExchangecode = this._listselected[i].EXCHCODE;
							this.tcBuyBooktypecode = this._listselected[i].GROUPCODE;
							this.tnBuySettlement = this._listselected[i].VALLAN;
							this.tcOperation = this._listselected[i].OPERATION;
							this.tdFinanceplusdate = this._listselected[i].PAYIN_DATE_F;
						}
						if (i == 1)
						{
							// The second Buy item's GROUPCODE is stored in both tcT1Booktypecode
							// and tcBuySecBooktypecode, and its VALLAN in both tnT1Settlement and
							// tnBuySecSettlement.
							this.tcBuySecExchangecode = this._listselected[i].EXCHCODE;
							NBFCValuation nbfcvaluation3 = this;
							string tcBuySecBooktypecode = this._listselected[i].GROUPCODE;
							this.tcT1Booktypecode = tcBuySecBooktypecode;
							nbfcvaluation3.tcBuySecBooktypecode = tcBuySecBooktypecode;
							NBFCValuation nbfcvaluation4 = this;
							int num2 = this._listselected[i].VALLAN;
							this.tnT1Settlement = num2;
							nbfcvaluation4.tnBuySecSettlement = num2;
							this.tcSecOperation = this._listselected[i].OPERATION;
						}
					}
					this._Exch = string.Empty;
					this._Settlement = 0;
					Helper.ExchBookSettle(this.cboExchangeBooktype2, out this._Exch, out this._Exch, out this._Settlement, "");
				}
			}
		}

		/// <summary>
		/// Defines grid columns for one report option through six parallel pipe-delimited strings
		/// (header, field name, data type, width, summary flag, visible flag). SearchBox.Generate
		/// then builds the columns on a target grid.
		/// </summary>
		private void GridColumGenerator(string OptionType)
		{
			try
			{
				// All six strings are reset first, so an OptionType that matches no branch reaches
				// the final Generate call with empty strings.
				this.lcFieldHeader = string.Empty;
				this.lcFieldName = string.Empty;
				this.lcDataType = string.Empty;
				this.lcColumnWidth = string.Empty;
				this.lcColumnVisible = string.Empty;
				this.lcColumnSummary = string.Empty;
				// One SearchBox instance serves every Generate call made in this method.
				AppControls.SearchBox searchBox = new AppControls.SearchBox();
				// Only this option renames the tbNBFCVal tab header.
				if (OptionType == "brAddonUtili1225")
				{
					this.tbNBFCVal.Header = "Market Rate";
					// Entries line up by position across the six strings. Here the first column is
					// header "Scrip Code", field icScripCode, type C, width 100, summary N,
					// visible Y. Any column added or removed must change all six strings at the
					// same position.
					this.lcFieldHeader = "Scrip Code|Security Name|Market Rate";
					this.lcFieldName = "icScripCode|icSecurityName|inValFactor";
					this.lcDataType = "C|C|N2";
					this.lcColumnWidth = "100|180|100";
					this.lcColumnSummary = "N|N|N";
					this.lcColumnVisible = "Y|Y|Y";
				}
				else
				{
					if (OptionType == "brGeneralDed1875")
					{
						this.lcFieldHeader = "Dp ID|Dp Code|Scrip Code|Security Name|Valuation Factor";
						this.lcFieldName = "icBenDPCode|inBenDPID|icScripCode|icSecurityName|inValFactor";
						this.lcDataType = "C|C|C|C|N4";
						this.lcColumnWidth = "100|100|100|180|100";
						this.lcColumnSummary = "N|N|N|N|N";
						this.lcColumnVisible = "Y|Y|Y|Y|Y";
					}
					else
					{
						if (OptionType == "brGeneralDed114")
						{
							// This option has the widest layout. When editing it, keep the entry
							// count equal across all six strings, because a shift in one string
							// misaligns every later column.
							this.lcFieldHeader = "Client Code|Client Name|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Stock Exchange Code|Scrip Code|Security Name|Product Code|Multiplier|Exchange|BookType|BookType Code|Settlement|Transaction Date|Strike Price|OT|Instrument Type|Base Unit|Unit of Measurement|Unit of Trading|Tradable Lot|Price Numerator|Price Demominator|General Numerator|General Denominator|Expiry Date|Operation|B/F Qty|B/F Value|B/F Avg.|Purchase Qty.|Purchase Value|Purchase Avg.|Sales Qty.|Sales Value|Sales Avg.|Net Qty.|Net Value|Net Avg.|Old Client Id|Trading Member Code|Parent Broker|Havala Rate";
							this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NSTOCKEXCHANGECODE|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NMULTIPLIER|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|NSTRIKEPRICE|COPTIONTYPE|CINSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|DEXPIRYDATE|COPERATION|NBFQTY|NBFVALUE|NBFAVERAGE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NNETAVG|COLDCLIENTID|CTRADINGMEMBERCODE|CPARENTBROKER|NHAVALARATE";
							this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N|C|C|N|N|C|C|C|N|D|N|C|C|N|C|C|N|N|N|N|N|D|C|N|N2|N4|N|N2|N4|N|N2|N4|N|N2|N4|C|C|C|N4";
							this.lcColumnWidth = "100|220|100|100|100|80|100|100|100|100|100|100|100|180|70|70|70|70|120|70|100|100|30|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
							this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
							this.lcColumnVisible = "Y|Y|N|N|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
						}
						else
						{
							if (OptionType == "brSEBIQtrlyR2491")
							{
								this.lcFieldHeader = "Client Code|Client Name|Family|Family Name|Dealer Code|Dealer Name|Team Leader Name|Introducer Code|Introducer Name|Terminal Code|Sub Family|Sub Family Name|Relationship Code|Relationship Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name|Opening Date|Prev 1 Qtr Day|Prev 2 Qtr Days|Prev 3 Qtr Days|Prev Last Day|Prev 4 Qtr Days|1 Qtr Day|Qtr 1 Days|Pending Qtr 1 Days|2 Qtr Day|Qtr 2 Days|Pending Qtr 2 Days|3 Qtr Day|Qtr 3 Days|Pending Qtr 3 Days|4 Qtr Day|Qtr 4 Days|Pending Qtr 4 Days|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Authorization Type|Authorization date|Ledger Balance";
								this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CFAMILY|Cfamilyname|CDEALERCODE|Cdealername|Cteamleadername|CINTRODUCERCODE|Cintroducername|CTERMCODE|CSUBFAMILY|Csubfamilyname|CRELATIONSHIPCODE|Crelationshipname|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHCODE|CBRANCHNAME|DOPENINGDATE|DPREV1QTRDAY|DPREV2QTRDAY|DPREV3QTRDAY|DPREVLASTDAY|NPREVQTR4DAYS|D1QTRDAY|NQTR1DAYS|NPENDINGQTR1DAYS|D2QTRDAY|NQTR2DAYS|NPENDINGQTR2DAYS|D3QTRDAY|NQTR3DAYS|NPENDINGQTR3DAYS|D4QTRDAY|NQTR4DAYS|NPENDINGQTR4DAYS|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|cAuthorizationtype|dAuthorizationdate|nledbalance";
								this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|D|D|D|D|N|D|N|N|D|N|N|D|N|N|D|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|N";
								this.lcColumnWidth = "100|220|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
								this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
								this.lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
							}
							else
							{
								if (OptionType == "brSEBIQtrlyR2819")
								{
									this.lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Quantity|Unsettled Position|Demat Quantity|Branch Code|Family|Sub Family|Sub Code|Term Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Stk. Difference";
									this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|nQuantity|NUNSETTLEDPOS|nDematQuantity|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NDIFFERENCE";
									this.lcDataType = "C|C|C|C|N2|N3|N2|C|C|C|C|C|C|C|C|C|N3";
									this.lcColumnWidth = "100|220|90|150|100|110|100|100|100|100|100|100|100|100|100|100|110";
									this.lcColumnSummary = "N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|Y";
									this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y";
								}
								else
								{
									// This option fills five grids (grNBFCVal, grSebiCollateral,
									// grOpDt, grSebiLedger, grFDRCollateral) by reusing the same
									// six fields. Each Generate call has to run before the strings
									// are overwritten for the next grid.
									if (OptionType == "brexpindfl2541")
									{
										this.lcFieldHeader = "Client Code|Client Name|Terminal Code|Scrip Code|Scrip Name|Opening Qty.|Opening Amount|Bought Qty|Bought Amount|Sold Qty. I|Sold Qty. II|Total Sell Value|Net Qty.|Net Value|Branch Code|Family|Sub Family|Sub Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code|Odin Deposit|Ctcl Branchcode";
										this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CSCRIPCODE|CSCRIPNAME|NPRIORQTY|NPRIORVALUE|NTODAYQTY|NTODAYAMOUNT|NCURSELLQTY|NENDSELLQTY|NTOTSELLVALUE|NNETQUANTITY|NNETVALUE|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NODINDEPOSIT|CCTCLBRANCHCODE";
										this.lcDataType = "C|C|C|C|C|N|N2|N|N2|N|N|N2|N|N2|C|C|C|C|C|C|C|C|N2|C";
										this.lcColumnWidth = "100|220|100|100|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80";
										this.lcColumnSummary = "N|N|N|N|N|N|Y|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|Y|N";
										this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
										searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grNBFCVal, "", false, "", "");
										this.lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Br. Code|Family|Sub Family|Sub Code|Term Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|PAN No.|Quantity|Market Rate|Val Factor|ELM Rate|No Of Times|Collateral";
										this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|cIsincode|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CPANNUMBER|NQUANTITY|nMarketrate|nValfactor|nElmrate|Ttimes|NCOLLATERAL";
										this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N4|N2|N0|N2";
										this.lcColumnWidth = "100|250|90|150|80|70|80|80|80|80|80|80|80|80|100|90|90|80|70|80|100";
										this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
										this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
										searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grSebiCollateral, "", false, "", "");
										this.lcFieldHeader = "Client Code|Client Name|Br. Code|Family|Sub Family|Sub Code|Term Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Opening Date";
										this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|DOPENINGDATE";
										this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|D";
										this.lcColumnWidth = "100|250|70|80|80|80|80|80|80|80|80|100";
										this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y";
										this.lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y";
										searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grOpDt, "", false, "", "");
										this.lcFieldHeader = "Client Code|Client Name|Br. Code|Family|Sub Family|Sub Code|Term.Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Ledger Balance";
										this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NLEDGERBALANCE";
										this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2";
										this.lcColumnWidth = "100|250|100|100|100|100|100|100|100|100|100|100";
										this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y";
										this.lcColumnVisible = "Y|Y|Y|Y|Y|N|Y|N|N|N|N|Y";
										searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grSebiLedger, "", false, "", "");
										this.lcFieldHeader = "Client Code|Client Name|Br. Code|Family|Sub Family|Sub Code|Term Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Dr. Amount";
										this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NFDRAMT";
										this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2";
										this.lcColumnWidth = "100|250|70|100|100|100|100|100|100|100|100|100";
										this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y";
										this.lcColumnVisible = "Y|Y|Y|Y|Y|N|Y|N|N|N|N|Y";
										searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grFDRCollateral, "", false, "", "");
									}
									else
									{
										// Fills two grids: grNBFCVal with the summary columns,
										// then grSebiCollateral with per-scrip rows.
										if (OptionType == "brSEBIQtrlyR2667")
										{
											this.lcFieldHeader = "Client Code|Client Name|Brank|Family|Sub Family|Sub Code|Termcode|Dealer Code|Indtroducer Code|Teamleader|Relationship|Funded Stk|MTF Ledger|Cash Coll|Var Margin|Today Receipts|Till Date Balance|New Funded Stk|New Cash Coll|Stock Release Amount";
											this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NFUNDEDSTOCKS|NMTFLEDGER|NCASHCOLL|NVARMARGIN|NTODAYRECEIPTS|NTILLDATEBALANCE|NNEWFUNDEDSTKS|NNEWCASHCOLL|NSTOCKTOREL";
											this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
											this.lcColumnWidth = "100|200|200|200|200|200|200|200|200|200|200|100|130|100|100|100|100|100|100|100";
											this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|Y";
											this.lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
											searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grNBFCVal, "", false, "", "");
											this.lcFieldHeader = "Client Code|Client Name|Branch Code|Scrip Code|Scrip Name |Exchange Code|Current Qty|Current Value|Stk Release Value|Pledgee Dpid|Pledgee Dpcode|Pickup Qty";
											this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CSCRIPCODE|CSCRIPNAME|CEXCHCODE|NCURRENTPOSITION|NCURRENTVALUE|NSTOCKTOREL|CPLEDGEEDPID|CPLEDGEEDPCODE|NPICKUPQTY";
											this.lcDataType = "C|C|C|C|C|C|N2|N2|N2|C|C|N2";
											this.lcColumnWidth = "100|200|100|100|200|100|100|100|100|100|100|100";
											this.lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|N|N|Y";
											this.lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|Y";
											searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grSebiCollateral, "", false, "", "");
										}
										else
										{
											if (OptionType == "brSEBIQtrlyR2693")
											{
												this.lcFieldHeader = "Client Code|Client Name|Branch Code|Family|Sub Family|Sub Code|Term Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Scrip Code|Scrip name|BSE Code|NSE Symbol|NSE Series|Quantity";
												this.lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|cBsecode|cNsesymbol|cNseseries|nQuantity";
												this.lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2";
												this.lcColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|200|100|100|100|100";
												this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
												this.lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
											}
										}
									}
								}
							}
						}
					}
				}
				// The two multi-grid options have already generated grNBFCVal. Calling Generate
				// again would rebuild grNBFCVal from the last grid's strings.
				if (OptionType != "brexpindfl2541" && OptionType != "brSEBIQtrlyR2667")
				{
					searchBox.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lcColumnWidth, this.lcDataType, this.lcColumnSummary, this.grNBFCVal, "", false, "", "");
				}
				if (OptionType == "brGeneralDed114")
				{
					// Runs after Generate so that the COPTIONTYPE column exists, then gives it the
					// OpnTypColumnTemplate2 display template from the control's resources.
					this.grNBFCVal.Columns["COPTIONTYPE"].DisplayTemplate = (base.Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate);
				}
			}
			catch (Exception ex)
			{
				// Logs the message, the stack trace and the method name, and does not rethrow.
				// Grids generated before the failure keep their new columns.
				FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Once a scrip is committed in leScrip, requests the client list for that scrip, filtered
		/// by the selected exchange/book types.
		/// </summary>
		private void leScrip_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
		{
			// Only updates that come from the edit value go on. Other validation sources are
			// ignored.
			if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
			{
				if (!string.IsNullOrEmpty(this.leScrip.Text))
				{
					base.IsLoading = true;
					string tcExchangeSqlOption = this.PrepareExchangeOption("Sauda");
					// The lower-case alias still takes the non-Sauda branch in
					// PrepareExchangeOption, because the check there is case-insensitive, and
					// "fosauda" is written into the SQL as passed.
					string tcFOExchangeSqlOption = this.PrepareExchangeOption("fosauda");
					int tnModule = 3;
					// Quotes are doubled for the SQL literal, so a scrip typed as O'X is sent as
					// O''X.
					string scripCode = this.leScrip.Text.Replace("'", "''");
					// The scrip condition is added only to a non-blank filter. If no combo entry
					// matched, that filter stays empty and carries no scrip restriction.
					if (!string.IsNullOrWhiteSpace(tcExchangeSqlOption))
					{
						tcExchangeSqlOption = tcExchangeSqlOption + " and Company.Oowncode='" + scripCode + "'";
					}
					if (!string.IsNullOrWhiteSpace(tcFOExchangeSqlOption))
					{
						tcFOExchangeSqlOption = tcFOExchangeSqlOption + " and Company.Oowncode='" + scripCode + "'";
					}
					this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
					this.objQuanevo.getClientListCompleted += new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(this.objQuanevo_getClientListCompleted);
					// Uses module 3 and "FIBSACCT", with empty text and zero/default values for
					// the remaining criteria. "LostFocus" is passed as the last argument, and
					// results come back in objQuanevo_getClientListCompleted.
					this.objQuanevo.getClientListAsync(tnModule, "FIBSACCT", tcExchangeSqlOption, tcFOExchangeSqlOption, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, 0, 0, 0, default(DateTime), "LostFocus");
				}
			}
		}

		/// <summary>
		/// After a non-zero bonus multiplier is entered, clears the strike-price grid and reloads
		/// the strike-price details for the current scrip and exchange selection.
		/// </summary>
		private void ntxtBonusMulti_LostFocus(object sender, System.Windows.RoutedEventArgs e)
		{
			if (!string.IsNullOrWhiteSpace(this.ntxtBonusMulti.Text))
			{
				if (!(Convert.ToDouble(this.ntxtBonusMulti.Text) == 0.0))
				{
					// The old rows are cleared before the reload. If the scrip or exchange text is
					// blank, the grid stays empty and no request is sent.
					this.grdStrikePrice.ItemsSource = null;
					if (!string.IsNullOrWhiteSpace(this.leScrip.Text))
					{
						if (!string.IsNullOrWhiteSpace(this.cboExchangeBooktype.Text))
						{
							// Passes the tcExchange, tcBookType and tnSettlement fields as they
							// currently stand. They are not re-read from cboExchangeBooktype here.
							this.getStrikePriceDtls(this.tcExchange, this.tcBookType, this.tnSettlement, this.leScrip.Text);
						}
					}
				}
			}
		}
	}
}
