/*
 * Handles completion of the asynchronous call that fetches a stored client record for editing, and
 * spreads its sections across the form's detail panels. The handler ends the loading state, lets
 * DeCompressor vet the call's error, then decompresses the result into a list of ListContainer
 * items whose position alone tells which section each holds. Each section is decompressed again
 * into a typed list, and where one record is expected its first element becomes the matching
 * panel's context. A UserState of "Dummy" skips the first block of sections, and the Refresh
 * button is re-enabled whether or not the load succeeded.
 */
#region NameSpaces

using System;
using System.Linq;
using FenraTo.MasterProxy;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using FenraTo.ClientMaster.Helper;
using System.Collections.Generic;

#endregion
namespace FenraTo.ClientMasterInst
	{
	/// <summary>
	/// Interaction logic for ClientContainer.xaml
	/// </summary>
	public partial class ClientContainer
		{
		/// <summary>
		/// Reads the server's sections by fixed index from 0 to 36, so the decompressed list must
		/// hold at least 37 entries in that agreed order. When a single-record section comes back
		/// null or empty, the panel's earlier context is left in place rather than cleared.
		/// </summary>
		private void _ClientProxy_getEditRecCompleted(object sender, FenraTo.MasterProxy.getEditRecCompletedEventArgs e)
		{
			// Cleared before any checks so the busy state ends even when the call failed or the
			// payload cannot be decompressed.
			this.IsLoading = false;

			List<Model.ListContainer> L_LSC_EditList = null;
			// Work continues only when ErrorHandle returns true for the call's error; otherwise
			// nothing is bound and control falls through to re-enabling Refresh.
			if (DeCompressor.ErrorHandle(e.Error))
			{
				// The out-parameter overload reports success as a bool; on false no section is
				// touched.
				if (DeCompressor.Execute(e.Result, out L_LSC_EditList))
				{
					// A null UserState or any value other than "Dummy" loads sections 1, 11, 14,
					// 15, 19, 20 and 29 to 35; with "Dummy" only the sections after this block (0,
					// 2 to 10, 12, 13, 16 to 18, 21 to 28 and 36) are refreshed.
					if (e.UserState == null || e.UserState.ToString() != "Dummy")
					{
						// Section 1 is bound as a whole list, not reduced to its first record.
						_OtherDetails.OtherIncomeDetailContext = DeCompressor.Execute<List<Model.OtherIncomeDetailsSC>>(L_LSC_EditList[1].ListItem);

						#region Read login Logic

						// Section 14 holds the bank rows; the whole list becomes the grid context.
						_BankDetails.BankDetailContext = DeCompressor.Execute<List<Model.BankDetailsSC>>(L_LSC_EditList[14].ListItem);
						// loclientdp is filled by a second Execute call on the same section rather
						// than by assigning the BankDetailContext reference.
						if (_BankDetails.BankDetailContext.Count > 0)
							_BankDetails.loclientdp = DeCompressor.Execute<List<Model.BankDetailsSC>>(L_LSC_EditList[14].ListItem);

						// The default transaction is the lowest Ntrannumber, e.g. rows numbered 3,
						// 1 and 2 give 1; the count check keeps Min away from an empty list.
						if (_BankDetails.BankDetailContext.Count > 0)
							_BankDetails.lndefaultbroktran = _BankDetails.BankDetailContext.Min(i => i.Ntrannumber);

						#endregion



						#region Read DPDetailsStB

						// Section 15 mirrors the bank logic for DP rows, using Ndptransno for the
						// default.
						_BankDetails.DpDetailContext = DeCompressor.Execute<List<Model.DPDetailsSC>>(L_LSC_EditList[15].ListItem);
						if (_BankDetails.DpDetailContext.Count > 0)
							_BankDetails.loclientdp1 = DeCompressor.Execute<List<Model.DPDetailsSC>>(L_LSC_EditList[15].ListItem);
						if (_BankDetails.DpDetailContext.Count > 0)
							_BankDetails.lndefaultdpbroktran = _BankDetails.DpDetailContext.Min(i => i.Ndptransno);

						#endregion

						#region Remove Joint holder from Minor Nominee as per new specs
						// Sections 19 and 20 give the minor nominee and guardian; only the first
						// record of each is shown.
						var MinorNomineeDetails = DeCompressor.Execute<List<Model.MinorandNomineeDetailsSC>>(L_LSC_EditList[19].ListItem);
						var MinorGuardianDetails = DeCompressor.Execute<List<Model.MinorGuardianDetailsSC>>(L_LSC_EditList[20].ListItem);
						if (MinorNomineeDetails != null && MinorNomineeDetails.Count > 0)
							_MinorDetails.MinorNomineeContext = MinorNomineeDetails[0];
						if (MinorGuardianDetails != null && MinorGuardianDetails.Count > 0)
							_MinorDetails.MinorGuardianContext = MinorGuardianDetails[0];
						// Sections 29 and 30 give the second and third joint holders, again first
						// record only.
						var loJointholder2 = DeCompressor.Execute<List<Model.SejointHolderDetailsSC>>(L_LSC_EditList[29].ListItem);
						if (loJointholder2 != null && loJointholder2.Count > 0)
							_JointHolders.SecondHolderContext = loJointholder2[0];
						var loJointholder3 = DeCompressor.Execute<List<Model.ThirdJointHolderDetailsSC>>(L_LSC_EditList[30].ListItem);
						if (loJointholder3 != null && loJointholder3.Count > 0)
							_JointHolders.ThirdHolderContext = loJointholder3[0];
						#endregion

						#region FatcaDetailsI

						// Section 31 is the first holder's FATCA record; beyond binding it, three
						// display fields are resolved through the shared lookup lists in _static.
						var loFatcaDetailsContext = DeCompressor.Execute<List<Model.FatcaDetailsSC>>(L_LSC_EditList[31].ListItem);

						if (loFatcaDetailsContext != null && loFatcaDetailsContext.Count > 0)
						{
							_FatcaDetails.FatcaDetailsContext = loFatcaDetailsContext[0];
							var AddressTypeName = _static.AddressType;
							var CorpServicesName = _static.CorpServices;
							var ExchangeName = _static.ExchangeName;

							// Stored address-type and corporate-service codes go through
							// ReturnCodeDesc to produce the value compared against each lookup
							// entry's CodeDesc.
							var _GetAddressCode = _FatcaDetails.ReturnCodeDesc(loFatcaDetailsContext[0].AddressTypeCode.ToString());
							var _GetCorpServiceCode = _FatcaDetails.ReturnCodeDesc(loFatcaDetailsContext[0].CorpServicesCode.ToString());
							var _getAddresstype = AddressTypeName.Where(i => i.CodeDesc.Equals(_GetAddressCode)).ToList();
							var _getCorposervice = CorpServicesName.Where(i => i.CodeDesc.Equals(_GetCorpServiceCode)).ToList();
							// The exchange is matched on the stored listed-exchange name directly,
							// without ReturnCodeDesc.
							var _getExchange = ExchangeName.Where(i => i.CodeDesc.Equals(loFatcaDetailsContext[0].ListedExchName)).ToList();
							// On a match, the entry's DisplayMember fills the display field; with
							// no match the field keeps whatever the record already held.
							if (_getAddresstype.Count > 0)
								_FatcaDetails.FatcaDetailsContext.cAddresstype = _getAddresstype.FirstOrDefault().DisplayMember.ToString();
							if (_getCorposervice.Count > 0)
								_FatcaDetails.FatcaDetailsContext.cCorposervice = _getCorposervice.FirstOrDefault().DisplayMember.ToString();
							if (_getExchange.Count > 0)
								_FatcaDetails.FatcaDetailsContext.cListedExch = _getExchange.FirstOrDefault().DisplayMember.ToString();
						}


						#endregion

						#region FatcaDetailsII

						// Section 32 supplies the second FATCA panel, first record only.
						var FatcaDetailsII = DeCompressor.Execute<List<Model.FatcaDetailsISC>>(L_LSC_EditList[32].ListItem);

						if (FatcaDetailsII != null && FatcaDetailsII.Count > 0)
						{

							_FatcaDetails1.FatcaDetailsIContext = FatcaDetailsII[0];

						}


						#endregion

						#region GroupingDetails

						// Section 11 is the grouping record; it is also set directly as the
						// DataContext of grpUserDefined so that group box binds to the same
						// object.
						var GroupingDetails = DeCompressor.Execute<List<Model.getGroupMasterSC>>(L_LSC_EditList[11].ListItem);

						if (GroupingDetails != null && GroupingDetails.Count > 0)
						{
							_GroupingDetails.GroupDetailDataContext = GroupingDetails[0];
							this._GroupingDetails.grpUserDefined.DataContext = GroupingDetails[0];
							var _GroupDetails = new List<Model.getReferenceMasterSC>();
							// The twenty numbered code and name properties are gathered into
							// parallel arrays so one loop can walk them by slot.
							string[] referedcode = {
													GroupingDetails[0].Referredcode1,
													GroupingDetails[0].Referredcode2,
													GroupingDetails[0].Referredcode3,
													GroupingDetails[0].Referredcode4,
													GroupingDetails[0].Referredcode5,
													GroupingDetails[0].Referredcode6,
													GroupingDetails[0].Referredcode7,
													GroupingDetails[0].Referredcode8,
													GroupingDetails[0].Referredcode9,
													GroupingDetails[0].Referredcode10,
													GroupingDetails[0].Referredcode11,
													GroupingDetails[0].Referredcode12,
													GroupingDetails[0].Referredcode13,
													GroupingDetails[0].Referredcode14,
													GroupingDetails[0].Referredcode15,
													GroupingDetails[0].Referredcode16,
													GroupingDetails[0].Referredcode17,
													GroupingDetails[0].Referredcode18,
													GroupingDetails[0].Referredcode19,
													GroupingDetails[0].Referredcode20
												};
							string[] referedname = {
													GroupingDetails[0].Referredname1,
													GroupingDetails[0].Referredname2,
													GroupingDetails[0].Referredname3,
													GroupingDetails[0].Referredname4,
													GroupingDetails[0].Referredname5,
													GroupingDetails[0].Referredname6,
													GroupingDetails[0].Referredname7,
													GroupingDetails[0].Referredname8,
													GroupingDetails[0].Referredname9,
													GroupingDetails[0].Referredname10,
													GroupingDetails[0].Referredname11,
													GroupingDetails[0].Referredname12,
													GroupingDetails[0].Referredname13,
													GroupingDetails[0].Referredname14,
													GroupingDetails[0].Referredname15,
													GroupingDetails[0].Referredname16,
													GroupingDetails[0].Referredname17,
													GroupingDetails[0].Referredname18,
													GroupingDetails[0].Referredname19,
													GroupingDetails[0].Referredname20
												};
							// i runs 0 to 19, covering all twenty slots in both arrays.
							for (int i = 0; i <= 19; i++)
							{
								// A slot is kept only when both its code and name are non-blank;
								// ReferenceCode is the 1-based slot number, so a filled slot at i
								// = 4 yields "5", and skipped slots leave gaps in the numbering.
								if (!string.IsNullOrWhiteSpace(referedcode[i]) && !string.IsNullOrWhiteSpace(referedname[i]))
								{
									_GroupDetails.Add(new Model.getReferenceMasterSC()
									{
										ReferenceCode = Convert.ToString(i + 1),
										ReferredCode = referedcode.GetValue(i).ToString(),
										ReferredName = referedname.GetValue(i).ToString()
									});
								}
							}
							// Replaced even when no slot qualified, in which case the grid gets an
							// empty list.
							_GroupingDetails.GroupDetailContext = _GroupDetails;
						}


						#endregion

						#region SHFatcaDetails

						// Section 33 repeats the first-holder FATCA lookup for the second holder,
						// using the SH-prefixed fields.
						var loShFatcaDetailsContext = DeCompressor.Execute<List<Model.SecondHolderFatcaDetailsSC>>(L_LSC_EditList[33].ListItem);

						if (loShFatcaDetailsContext != null && loShFatcaDetailsContext.Count > 0)
						{
							_ShFatcaDetails.SHFatcaDetailsContext = loShFatcaDetailsContext[0];
							var AddressTypeName = _static.AddressType;
							var CorpServicesName = _static.CorpServices;
							var ExchangeName = _static.ExchangeName;

							var _GetAddressCode = _ShFatcaDetails.ReturnCodeDesc(loShFatcaDetailsContext[0].SHAddressTypeCode.ToString());
							var _GetCorpServiceCode = _ShFatcaDetails.ReturnCodeDesc(loShFatcaDetailsContext[0].SHCorpServicesCode.ToString());
							var _getAddresstype = AddressTypeName.Where(i => i.CodeDesc.Equals(_GetAddressCode)).ToList();
							var _getCorposervice = CorpServicesName.Where(i => i.CodeDesc.Equals(_GetCorpServiceCode)).ToList();
							var _getExchange = ExchangeName.Where(i => i.CodeDesc.Equals(loShFatcaDetailsContext[0].SHListedExchName)).ToList();
							if (_getAddresstype.Count > 0)
								_ShFatcaDetails.SHFatcaDetailsContext.cSHAddresstype = _getAddresstype.FirstOrDefault().DisplayMember.ToString();
							if (_getCorposervice.Count > 0)
								_ShFatcaDetails.SHFatcaDetailsContext.cSHCorposervice = _getCorposervice.FirstOrDefault().DisplayMember.ToString();
							if (_getExchange.Count > 0)
								_ShFatcaDetails.SHFatcaDetailsContext.cSHListedExch = _getExchange.FirstOrDefault().DisplayMember.ToString();
						}


						#endregion

						#region ThFatcaDetails

						// Section 34 repeats the same lookup for the third holder with the
						// TH-prefixed fields.
						var loThFatcaDetailsContext = DeCompressor.Execute<List<Model.ThirdHolderFatcaDetailsSC>>(L_LSC_EditList[34].ListItem);

						if (loThFatcaDetailsContext != null && loThFatcaDetailsContext.Count > 0)
						{
							_ThFatcaDetails.THFatcaDetailsContext = loThFatcaDetailsContext[0];
							var AddressTypeName = _static.AddressType;
							var CorpServicesName = _static.CorpServices;
							var ExchangeName = _static.ExchangeName;

							var _GetAddressCode = _ThFatcaDetails.ReturnCodeDesc(loThFatcaDetailsContext[0].THAddressTypeCode.ToString());
							var _GetCorpServiceCode = _ThFatcaDetails.ReturnCodeDesc(loThFatcaDetailsContext[0].THCorpServicesCode.ToString());
							var _getAddresstype = AddressTypeName.Where(i => i.CodeDesc.Equals(_GetAddressCode)).ToList();
							var _getCorposervice = CorpServicesName.Where(i => i.CodeDesc.Equals(_GetCorpServiceCode)).ToList();
							var _getExchange = ExchangeName.Where(i => i.CodeDesc.Equals(loThFatcaDetailsContext[0].THListedExchName)).ToList();
							if (_getAddresstype.Count > 0)
								_ThFatcaDetails.THFatcaDetailsContext.cTHAddresstype = _getAddresstype.FirstOrDefault().DisplayMember.ToString();
							if (_getCorposervice.Count > 0)
								_ThFatcaDetails.THFatcaDetailsContext.cTHCorposervice = _getCorposervice.FirstOrDefault().DisplayMember.ToString();
							if (_getExchange.Count > 0)
								_ThFatcaDetails.THFatcaDetailsContext.cTHListedExch = _getExchange.FirstOrDefault().DisplayMember.ToString();
						}


						#endregion

						#region NonIndFatcaDetails

						// Section 35 carries the non-individual FATCA record, bound without any
						// lookup.
						var NonIndFatcaDetails = DeCompressor.Execute<List<Model.NonIndFatcaDetailsSC>>(L_LSC_EditList[35].ListItem);

						if (NonIndFatcaDetails != null && NonIndFatcaDetails.Count > 0)
						{

							_NonIndFatcaDetails.NonIndFatcaDetailsContext = NonIndFatcaDetails[0];

						}


						#endregion
					}
					#region BankDpDetails

					// Loaded for every successful response, "Dummy" included; section 16 holds the
					// combined bank and DP extra details.
					var _BankDpOtherdeatils = DeCompressor.Execute<List<Model.BankandDpOtherDetailsSC>>(L_LSC_EditList[16].ListItem);
					if (_BankDpOtherdeatils != null && _BankDpOtherdeatils.Count > 0)
						_BankDetails.BankDpDetailContext = _BankDpOtherdeatils[0];


					#endregion

					#region BillDetails
					// Section 2 supplies the billing record.
					var LSC_BillDetails = DeCompressor.Execute<List<Model.BillDetailsSC>>(L_LSC_EditList[2].ListItem);
					if (LSC_BillDetails != null && LSC_BillDetails.Count > 0)
						_BillDetails.BillDetailsContext = LSC_BillDetails[0];

					#endregion

					#region Read OtherDetails
					// Section 0 supplies the general other-details record.
					var LSC_OtherDetails = DeCompressor.Execute<List<Model.OtherDetailsSC>>(L_LSC_EditList[0].ListItem);
					if (LSC_OtherDetails != null && LSC_OtherDetails.Count > 0)
						_OtherDetails.OtherDetailContext = LSC_OtherDetails[0];
					#endregion

					#region fill Remissier details

					// Sections 3 and 4 are bound as full lists, while section 5 below supplies a
					// single record to the second remisier panel.
					_RemissierDetails.RemissierDetailContext = DeCompressor.Execute<List<Model.RemissierDetailSC>>(L_LSC_EditList[3].ListItem);
					_RemissierDetails.RemissierExchDetailContext = DeCompressor.Execute<List<Model.RemissierExchDetailSC>>(L_LSC_EditList[4].ListItem);

					var RemissierDetails1 = DeCompressor.Execute<List<Model.RemissierDetail1SC>>(L_LSC_EditList[5].ListItem);
					if (RemissierDetails1 != null && RemissierDetails1.Count > 0)
						_RemissierDetails1.RemissierDetail1Context = RemissierDetails1[0];
					#endregion

					#region Product Details

					// Sections 6 and 7 are bound as full segment and product activation lists.
					_ProductDetails.SegmentDetailContext = DeCompressor.Execute<List<Model.SegmentActivationDetailsSC>>(L_LSC_EditList[6].ListItem);
					_ProductDetails.ProductDetailContext = DeCompressor.Execute<List<Model.ProductActivationDetailsSC>>(L_LSC_EditList[7].ListItem);


					#endregion

					#region ReadExtradetails

					// Sections 8, 9 and 10 each feed a different context on the same extra-details
					// panel; each is assigned independently, so an empty one leaves only that
					// context unchanged.
					var ExtraDetails = DeCompressor.Execute<List<Model.ExtraDetailsSC>>(L_LSC_EditList[8].ListItem);
					var EnableWapService = DeCompressor.Execute<List<Model.WapServiceDetailsSC>>(L_LSC_EditList[9].ListItem);
					var ClientallowTrade = DeCompressor.Execute<List<Model.ClientAccessPasswordSC>>(L_LSC_EditList[10].ListItem);


					if (ExtraDetails != null && ExtraDetails.Count > 0)
						_ExtraDetails.ExtraDetailContext = ExtraDetails[0];
					if (EnableWapService != null && EnableWapService.Count > 0)
						_ExtraDetails.EnableWapServiceContext = EnableWapService[0];
					if (ClientallowTrade != null && ClientallowTrade.Count > 0)
						_ExtraDetails.EnableClientAcessContext = ClientallowTrade[0];
					#endregion

					#region Kradetails

					// Section 12 supplies the first KRA panel.
					var kradetails1 = DeCompressor.Execute<List<Model.KraClientDetailsSC>>(L_LSC_EditList[12].ListItem);
					if (kradetails1 != null && kradetails1.Count > 0)
						_KRADetails1.KRADetails1Context = kradetails1[0];



					#endregion

					#region KradetailsII

					// Section 13 supplies the second KRA panel.
					var kradetails2 = DeCompressor.Execute<List<Model.KraClientDetailsIISC>>(L_LSC_EditList[13].ListItem);
					if (kradetails2 != null && kradetails2.Count > 0)
						_KRADetailsII.KRADetailsIIContext = kradetails2[0];


					#endregion

					#region Institutionalparameter

					// Section 17 goes straight to the grid's ItemsSource rather than through a
					// context property, so the grid shows exactly the decompressed list.
					_InstParameter.grdContaram.ItemsSource = DeCompressor.Execute<List<Model.ContractParameterSC>>(L_LSC_EditList[17].ListItem);
					var Institutionalparameter = DeCompressor.Execute<List<Model.InstitutionalParameterSC>>(L_LSC_EditList[18].ListItem);

					if (Institutionalparameter != null && Institutionalparameter.Count > 0)
						_InstParameter.InstitutionParameterContext = Institutionalparameter[0];

					#endregion

					#region Brokerageparameter1
					// Sections 21, 22 and 25 all feed the first brokerage panel; indexes 23 and 24
					// go to the second panel below, so the index order does not follow panel
					// order.
					_BrokerageI.JobbingDetailContext = DeCompressor.Execute<List<Model.JobbingBrokSC>>(L_LSC_EditList[21].ListItem);
					_BrokerageI.DeliveryDetailContext = DeCompressor.Execute<List<Model.DeliveryBrokSC>>(L_LSC_EditList[22].ListItem);

					_BrokerageI.ExtraLeviesContext = DeCompressor.Execute<List<Model.ExtraLeviesChargesSC>>(L_LSC_EditList[25].ListItem);
						#endregion

					#region Brokerageparameter2

					// Sections 23 and 24 are bound as full turnover and carry-forward lists.
					_BrokerageII.TurnoverDetailContext = DeCompressor.Execute<List<Model.TurnoverBrokSC>>(L_LSC_EditList[23].ListItem);
					_BrokerageII.CarryfwdDetailContext = DeCompressor.Execute<List<Model.CarryForwardBrokSC>>(L_LSC_EditList[24].ListItem);

					#endregion

					#region Brokerageparameter3

					// Section 26 supplies the single extra-charges record for the third brokerage
					// panel.
					var ExtraCharges = DeCompressor.Execute<List<Model.ExtraChargesSC>>(L_LSC_EditList[26].ListItem);
					if (ExtraCharges != null && ExtraCharges.Count > 0)
						_BrokerageIII.ExtraChargesContext = ExtraCharges[0];
						#endregion

					#region Userdefine and Sms

					// Section 27 is a full SMS list; section 28's first record is set both as the
					// panel context and directly as grpUserDefined's DataContext.
					_SmsUserDefine.SmsDetailsContext = DeCompressor.Execute<List<Model.SmsDetailsSC>>(L_LSC_EditList[27].ListItem);
					var UserdefinedDetails = DeCompressor.Execute<List<Model.UserdefinedDetailsSC>>(L_LSC_EditList[28].ListItem);
					if (UserdefinedDetails != null && UserdefinedDetails.Count > 0)
					{

						_SmsUserDefine.UserDefineDetailContext = UserdefinedDetails[0];
						this._SmsUserDefine.grpUserDefined.DataContext = UserdefinedDetails[0];
					}

					#endregion

					#region CentralKycdetails

					// Section 36, the highest index read, supplies the central KYC record.
					var CentralKycDetails = DeCompressor.Execute<List<Model.CentralKycDetailsSC>>(L_LSC_EditList[36].ListItem);

					if (CentralKycDetails != null && CentralKycDetails.Count > 0)
					{

						_CentralKycDetails.CentralKycDetailContext = CentralKycDetails[0];

					}


					#endregion
				}
			}
      
			// Reached after successful, failed and undecodable responses alike, so the user can
			// refresh again whatever happened to the load.
			CRUD.SetEnable(AppControls.ButtonType.Refresh, true);
		}


		}
	}
