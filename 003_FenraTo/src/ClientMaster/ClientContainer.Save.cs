/*
 * Handles the save action of the client master page: SaveClick reads the data context of each tab
 * form, putting empty objects or lists in place of any tab whose form field is null, then runs a
 * chain of checks that add ClErrorMessageSC entries to one shared list. Before and between those
 * checks it fills derived values: payout status into a product row, POA dates on insert, and
 * address-proof references into KRA II document fields. On update it sets single-object sections
 * to null when their tab was never opened. Any collected error opens the error list form and
 * cancels the CRUD transaction. Otherwise every section is serialized in a fixed order, compressed
 * and handed to an Uploader, whose completion and error events go to handlers elsewhere in the
 * class.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO.Compression;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using DevExpress.Xpf.Controls;
using TalteTra;
using Model;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.XtraPrinting;
using System.Windows.Documents;
using AppControls;
using Serialization;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;


namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Page to hold the client master.It creates an instance and defines behavior of each forms present in the corresponding page
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Validates every tab of the client form and, only when no error was collected, serializes
        /// the record and starts the upload; any error opens the error list form and cancels the
        /// CRUD transaction instead.
        /// </summary>
        private void SaveClick()
        {
            // The save only runs while a CRUD state is set; with a null or empty state the method
            // returns without saving and without cancelling the transaction.
            if (CurrCRUDState != "" && CurrCRUDState != null)
            {
                // SaveFlag is raised before any check runs, and nothing in this method clears it,
                // whether the save goes ahead or is cancelled.
                UserAction.SaveFlag = true;
                // _CheckRemisserDetails is called before any tab context is read, so any change it
                // makes to the tab forms is already in place when the remissier sections are taken
                // below.
                _CheckRemisserDetails();
                // When a tab's form field is null, its section is replaced by a new empty object
                // or list, so the checks and the serialization below always have a value to work
                // with, at least on insert.
                KraClientDetailsSC objkraclientdetails1 = _KRADetails1 != null ? _KRADetails1.KRADetails1Context : new KraClientDetailsSC();
                KraClientDetailsIISC objkraclientdetails2 = _KRADetailsII != null ? _KRADetailsII.KRADetailsIIContext : new KraClientDetailsIISC();
                List<BankDetailsSC> lstBankDetails = _BankDetails != null ? _BankDetails.BankDetailContext : new List<BankDetailsSC>();
                // DP rows come from AssignBankDpDetfaultValue rather than from a context property,
                // but only when the bank details form exists; they share the bank tab's null test.
                List<DPDetailsSC> lstDpDetails = _BankDetails != null ? AssignBankDpDetfaultValue() : new List<DPDetailsSC>();
                BankandDpOtherDetailsSC objOtherInformation = _BankDetails != null ? _BankDetails.BankDpDetailContext : new BankandDpOtherDetailsSC();
                BillDetailsSC objBillDetails = _BillDetails != null ? _BillDetails.BillDetailsContext : new BillDetailsSC();
                List<JobbingBrokSC> lstjobbing = _BrokerageI != null ? _BrokerageI.JobbingDetailContext : new List<JobbingBrokSC>();
                List<DeliveryBrokSC> lstdelivery = _BrokerageI != null ? _BrokerageI.DeliveryDetailContext : new List<DeliveryBrokSC>();
                List<TurnoverBrokSC> lstturnover = _BrokerageII != null ? _BrokerageII.TurnoverDetailContext : new List<TurnoverBrokSC>();
                List<CarryForwardBrokSC> lstCarryfwd = _BrokerageII != null ? _BrokerageII.CarryfwdDetailContext : new List<CarryForwardBrokSC>();
                List<ExtraLeviesChargesSC> lstExtraLevies = _BrokerageIII != null ? _BrokerageIII.ExtraLeviesContext : new List<ExtraLeviesChargesSC>();
                ExtraChargesSC objExtraCharges = _BrokerageIII != null ? _BrokerageIII.ExtraChargesContext : new ExtraChargesSC();
                // objClientInformationDetails is not in the update block that nulls sections, so
                // the back office id, category, Aadhar and first name checks below can read it
                // directly.
                ClientInformationSC objClientInformationDetails = _ClientInformation != null ? _ClientInformation.ClientInformationContext : new ClientInformationSC();
                ExtraDetailsSC objextraDetails = _ExtraDetails != null ? _ExtraDetails.ExtraDetailContext : new ExtraDetailsSC();
                // The grouping list and objGroupTag both come from _GroupingDetails, but on update
                // only objGroupTag is set to null when that form is missing.
                List<getReferenceMasterSC> lstgroupMasterSC = _GroupingDetails != null ? _GroupingDetails.GroupDetailContext : new List<getReferenceMasterSC>();
                List<ContractParameterSC> lstContractparam = _InstParameter != null ? _InstParameter.ContractParameterContext : new List<ContractParameterSC>();
                InstitutionalParameterSC objinstparam = _InstParameter != null ? _InstParameter.InstitutionParameterContext : new InstitutionalParameterSC();
                MinorandNomineeDetailsSC objMnominee = _MinorDetails != null ? _MinorDetails.MinorNomineeContext : new MinorandNomineeDetailsSC();
                MinorGuardianDetailsSC objMGuardian = _MinorDetails != null ? _MinorDetails.MinorGuardianContext : new MinorGuardianDetailsSC();
                List<OtherIncomeDetailsSC> lstOtherincomedetails = _OtherDetails != null ? _OtherDetails.OtherIncomeDetailContext : new List<OtherIncomeDetailsSC>();
                OtherDetailsSC objOtherdetails = _OtherDetails != null ? _OtherDetails.OtherDetailContext : new OtherDetailsSC();
                List<SegmentActivationDetailsSC> lstSegmentDetails = _ProductDetails != null ? _ProductDetails.SegmentDetailContext : new List<SegmentActivationDetailsSC>();
                List<ProductActivationDetailsSC> lstProductDetails = _ProductDetails != null ? _ProductDetails.ProductDetailContext : new List<ProductActivationDetailsSC>();
                List<RemissierDetailSC> lstRemmisserDetails = _RemissierDetails != null ? _RemissierDetails.RemissierDetailContext : new List<RemissierDetailSC>();
                // Remissier detail 1 uses its own form field, _RemissierDetails1, while the two
                // remissier lists both come from _RemissierDetails.
                RemissierDetail1SC objRemissierDetails = _RemissierDetails1 != null ? _RemissierDetails1.RemissierDetail1Context : new RemissierDetail1SC();
                List<RemissierExchDetailSC> lstRemmisserExchDetails = _RemissierDetails != null ? _RemissierDetails.RemissierExchDetailContext : new List<RemissierExchDetailSC>();
                List<SmsDetailsSC> lstSmsDefine = _SmsUserDefine != null ? _SmsUserDefine.SmsDetailsContext : new List<SmsDetailsSC>();
                UserdefinedDetailsSC objUdefindDetails = _SmsUserDefine != null ? _SmsUserDefine.UserDefineDetailContext : new UserdefinedDetailsSC();
                getGroupMasterSC objGroupTag = _GroupingDetails != null ? _GroupingDetails.GroupDetailDataContext : new getGroupMasterSC();
                // The WAP service and client access objects come from the extra details form
                // alongside objextraDetails, so on update all three become null together when that
                // form is missing.
                WapServiceDetailsSC objWapService = _ExtraDetails != null ? _ExtraDetails.EnableWapServiceContext : new WapServiceDetailsSC();
                ClientAccessPasswordSC objclientAccessdetails = _ExtraDetails != null ? _ExtraDetails.EnableClientAcessContext : new ClientAccessPasswordSC();
                SejointHolderDetailsSC objSecondhold = _JointHolders != null ? _JointHolders.SecondHolderContext : new SejointHolderDetailsSC();
                ThirdJointHolderDetailsSC objThirdHold = _JointHolders != null ? _JointHolders.ThirdHolderContext : new ThirdJointHolderDetailsSC();
                FatcaDetailsSC objFatcaDetails = _FatcaDetails != null ? _FatcaDetails.FatcaDetailsContext : new FatcaDetailsSC();
                FatcaDetailsISC objFatcaDetailsI = _FatcaDetails1 != null ? _FatcaDetails1.FatcaDetailsIContext : new FatcaDetailsISC();
                SecondHolderFatcaDetailsSC objSHFatcaDetails = _ShFatcaDetails != null ? _ShFatcaDetails.SHFatcaDetailsContext : new SecondHolderFatcaDetailsSC();
                ThirdHolderFatcaDetailsSC objTHFatcaDetails = _ThFatcaDetails != null ? _ThFatcaDetails.THFatcaDetailsContext : new ThirdHolderFatcaDetailsSC();
                NonIndFatcaDetailsSC objNonIndFatcaDetails = _NonIndFatcaDetails != null ? _NonIndFatcaDetails.NonIndFatcaDetailsContext : new NonIndFatcaDetailsSC();
                CentralKycDetailsSC objCentralKycDetails = _CentralKycDetails != null ? _CentralKycDetails.CentralKycDetailContext : new CentralKycDetailsSC();
                // Unlike the other reads, this one also tests the context itself, so a product
                // form whose commodity list is null still yields an empty list and the Where and
                // Count below never run on null.
                List<CommodityitemsSC> lstCommodityItem = _ProductDetails != null && _ProductDetails.CommodityitemContext != null ? _ProductDetails.CommodityitemContext : new List<CommodityitemsSC>();
                // The second and third nominee and guardian objects come from the minor details
                // form too, but they are not nulled on update and keep their empty defaults.
                SecondndNomineeDetailsSC objSecondNominee = _MinorDetails != null ? _MinorDetails.SecondNominee : new SecondndNomineeDetailsSC();
                SecondGuardiandetail objsecondGurd = _MinorDetails != null ? _MinorDetails.SecondGurd : new SecondGuardiandetail();
                ThirdNomineeDetailsSC objthirdNominee = _MinorDetails != null ? _MinorDetails.ThirdNominee : new ThirdNomineeDetailsSC();
                ThirdGuardiandetails objthirdgurd = _MinorDetails != null ? _MinorDetails.Thirdgurd : new ThirdGuardiandetails();
                 // Every check below appends to this one list and nothing is shown until all of
                 // them have run, so a single save can report several problems at once.
                 List<ClErrorMessageSC> objErrorMsg = new List<ClErrorMessageSC> { };
                // Counts commodity items that are flagged "Y" and belong to the listed set; names
                // are trimmed but compared case-sensitively.
                int intCommodity = lstCommodityItem.Where(p => p.cFlag.Trim().Equals("Y") && (p.cCommitem.Trim().Equals("CRUDE OIL") || p.cCommitem.Trim().Equals("NATURAL GAS") || p.cCommitem.Trim().Equals("ALUMINIUM") || p.cCommitem.Trim().Equals("BRASS") || p.cCommitem.Trim().Equals("COPPER") || p.cCommitem.Trim().Equals("LEAD") || p.cCommitem.Trim().Equals("NICKEL") || p.cCommitem.Trim().Equals("ZINC") || p.cCommitem.Trim().Equals("GOLD") || p.cCommitem.Trim().Equals("SILVER"))).Count();
                // The listed commodities are rejected only for the Farmers/FPOs sub-category.
                if (intCommodity > 0 &&  objOtherdetails.cSubCategoryCommodity.Trim()=="Farmers/FPOs")
                {
                    // Only one entry is added however many listed items are flagged, because
                    // intCommodity is only tested for being above zero; for example, GOLD, SILVER
                    // and ZINC flagged "Y" give 3 and still one message.
                    objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "SegmentProduct", CCONTROLNAME = "Commodity Details", CMESSAGE = "CRUDE OIL,NATURAL GAS,ALUMINIUM,BRASS,COPPER,LEAD,NICKEL,ZINC,GOLD,SILVER, these Commodity Items are not allowed for category  Farmers/FPOs", CTABCOMPLETE = "Segment & Product Details" });
                }
                // The payout status is copied onto the first product with code 0 only; the loop
                // stops after that product.
                if (!string.IsNullOrEmpty(objOtherInformation.Cpayoutstatus))
                {
                    // Rows are matched on Cproductcode equal to 0. A list with no such row leaves
                    // every product unchanged, and an empty status skips the loop altogether.
                    foreach (ProductActivationDetailsSC item in lstProductDetails)
                    {
                        if (item.Cproductcode == 0)
                        {
                            // The row object in lstProductDetails is the one changed, so the new
                            // status goes out with that list when it is serialized below.
                            item.Cpayoutstatusquo = objOtherInformation.Cpayoutstatus; break;
                        }
                    }
                }
                // The POA dates for funds and securities are stamped with the current time only on
                // insert, and only from the first bank row and the first DP row.
                if (CurrCRUDState.ToString() == "Inserted" )
                {
                    // An empty bank list leaves Dpoadatefunds untouched. Only the first row's
                    // Cpoagiven decides, and the match is exact, so "y" or " Y" does not count.
                    if (lstBankDetails.Count > 0)
                    {
                        if (lstBankDetails[0].Cpoagiven == "Y")
                        {
                            // On insert objextraDetails is never set to null, so this write always
                            // lands on the object that is serialized later.
                            objextraDetails.Dpoadatefunds = DateTime.Now;
                        }
                    }
                }
                // The state test repeats the one above, and the DP date is set independently of
                // the funds date, so a new client can get one date, both, or neither.
                if (CurrCRUDState.ToString() == "Inserted" )
                {
                    if (lstDpDetails.Count > 0)
                    {
                        if (lstDpDetails[0].Cpoagiven == "Y")
                        {
                            objextraDetails.Dpoadatesecs = DateTime.Now;
                        }
                    }
                }

                // On update, a tab that was never opened sends null instead of an empty default
                // object, so its section is serialized as null rather than as a blank record.
                // Inserts keep the empty defaults.
                if (CurrCRUDState == "Updated")
                {
                    // Lists, objBillDetails, objClientInformationDetails and the second and third
                    // nominee and guardian objects are not in this block, so they keep their empty
                    // defaults even on update.
                    if (_KRADetails1 == null)
                        objkraclientdetails1 = null;
                    if (_KRADetailsII == null)
                        objkraclientdetails2 = null;
                    // For a missing bank form only the other-information object becomes null;
                    // lstBankDetails and lstDpDetails stay empty lists.
                    if (_BankDetails == null)
                        objOtherInformation = null;
                    // objExtraCharges becomes null on update without the third brokerage form,
                    // while lstExtraLevies from the same form stays an empty list.
                    if (_BrokerageIII == null)
                        objExtraCharges = null;
                    if (_ExtraDetails == null)
                        objextraDetails = null;
                    if (_InstParameter == null)
                        objinstparam = null;
                    // Both minor objects depend on _MinorDetails, so they become null together
                    // when that form was never opened.
                    if (_MinorDetails == null)
                        objMnominee = null;
                    if (_MinorDetails == null)
                        objMGuardian = null;
                    // The Farmers/FPOs commodity check ran before this block and so saw the
                    // default object. Checks after this point must test objOtherdetails for null,
                    // as the internet trading check does.
                    if (_OtherDetails == null)
                        objOtherdetails = null;
                    if (_RemissierDetails1 == null)
                        objRemissierDetails = null;
                    if (_SmsUserDefine == null)
                        objUdefindDetails = null;
                    // This is the case the Body Corporate check below guards against with its
                    // objGroupTag null test.
                    if (_GroupingDetails == null)
                        objGroupTag = null;
                    if (_ExtraDetails == null)
                        objWapService = null;
                    if (_ExtraDetails == null)
                        objclientAccessdetails = null;
                    if (_JointHolders == null)
                        objSecondhold = null;
                    if (_JointHolders == null)
                        objThirdHold = null;
                    if (_FatcaDetails == null)
                        objFatcaDetails = null;
                    if (_FatcaDetails1 == null)
                        objFatcaDetailsI = null;
                    if (_ShFatcaDetails == null)
                        objSHFatcaDetails = null;
                    if (_ThFatcaDetails == null)
                        objTHFatcaDetails = null;
                    if (_NonIndFatcaDetails == null)
                        objNonIndFatcaDetails = null;
                    if (_CentralKycDetails == null)
                       objCentralKycDetails = null;
                }
              
                // A blank or whitespace-only back office id always blocks the save.
                if (string.IsNullOrWhiteSpace(objClientInformationDetails.Backofficeid))
                { 
                    // This check runs on insert and on update alike, because
                    // objClientInformationDetails is never nulled.
                    objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "ClientMaster", CCONTROLNAME = "BO Id", CMESSAGE = "Back office cannot be left empty", CTABCOMPLETE = "Client Information" });
                }
                // Only a flag value of exactly 1 marks a minor nominee here; any other value skips
                // the guardian requirement.
                if (objMnominee != null && objMnominee.Nnmonineeminorflag == 1)
                {
                    // A guardian is required for a minor nominee: either the name or the
                    // date-of-birth text being empty counts as incomplete.
                    if (string.IsNullOrEmpty(objMGuardian.Cguardianname) || string.IsNullOrEmpty(objMGuardian.Dtguardiandob.ToString()))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "NomineeDetails", CCONTROLNAME = "Guardian Name", CMESSAGE = "Incomplete Guardian Details for Minor Nominee", CTABCOMPLETE = "Nominee Details" });
                    }
                }
                // This age check runs for any guardian with a name, whether or not the nominee is
                // flagged as a minor.
                if (objMGuardian != null && (!string.IsNullOrEmpty(objMGuardian.Cguardianname)))
                {
                    // A null date skips the age test entirely. With a date set, Substring needs at
                    // least ten characters, and the text returned by Helper.year4Dig must match
                    // dd/MM/yyyy exactly; otherwise an exception leaves this method.
                    if (objMGuardian.Dtguardiandob != null)
                    {
                        // The first ten characters of the date's string form are taken as the date
                        // part and read as dd/MM/yyyy with en-GB rules; Helper.year4Dig is applied
                        // to that text before parsing.
                        DateTime Guarddob = DateTime.ParseExact(FenraTo.Helper.year4Dig(objMGuardian.Dtguardiandob.ToString().Substring(0, 10)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        // A date of birth after today is skipped here, so only past or current
                        // dates are checked against the age limit.
                        if (Guarddob <= DateTime.Today)
                        {
                            // 6575 days is 18 years of 365 days plus 5 leap days (18 * 365 = 6570,
                            // + 5 = 6575), so a guardian younger than that on today's date is
                            // reported as a minor.
                            if (Microsoft.VisualBasic.DateAndTime.DateDiff("d", Guarddob, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 6575)
                            {
                                // An eighteenth birthday whose span holds only four leap days
                                // comes to 6570 + 4 = 6574 days, which is under 6575, so such a
                                // guardian is still reported as a minor on that birthday and is
                                // accepted a day later.
                                objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "NomineeDetails", CCONTROLNAME = "Guardian DOB", CMESSAGE = "Guardian can not be Minor", CTABCOMPLETE = "Nominee Details" });
                            }
                        }

                    }
                }
                string crtl = string.Empty;
                // The first pass over the address proof code copies the proof reference id and
                // proof date into the matching KRA II document fields, but only when all of those
                // fields are still empty, so values already entered are never overwritten.
                switch (objkraclientdetails1 == null ? string.Empty : objkraclientdetails2 == null ? (Convert.ToString(objkraclientdetails1.Caddressproofcode) == "31" ? "31" : string.Empty) : Convert.ToString(objkraclientdetails1.Caddressproofcode))
                {
                    case "01":
                        // For a nullable date, ToString gives an empty string when no value is
                        // set, which is what each date test in both switches relies on.
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cpassportno) && (string.IsNullOrEmpty(objkraclientdetails2.Cpassportplace)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtpassportissue.ToString())) && (string.IsNullOrEmpty(objkraclientdetails2.Dtpassportexpiry.ToString())) )                    
                        {
                            // Only the reference id and the issue date are copied. Cpassportplace
                            // and Dtpassportexpiry stay empty, yet the matching check in the
                            // second switch passes, because it reports only when all four fields
                            // are empty.
                            objkraclientdetails2.Cpassportno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtpassportissue = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "02":
                        // The driving licence follows the same rule: all four fields must be empty
                        // before the number and issue date are filled, and the place and expiry
                        // stay unset.
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cdrivinglicno) && string.IsNullOrEmpty(objkraclientdetails2.Cdrivissueplace) && (string.IsNullOrEmpty(objkraclientdetails2.Dtdrilicnovexpiry.ToString())) && (string.IsNullOrEmpty(objkraclientdetails2.Dtdrivlicnoissue.ToString())))
                        {
                            objkraclientdetails2.Cdrivinglicno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtdrivlicnoissue = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "06":
                        // The voter id test looks at three fields only, since there is no expiry
                        // date for this document.
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cvoterid) && (string.IsNullOrEmpty(objkraclientdetails2.Cvoterplace)) && string.IsNullOrEmpty(objkraclientdetails2.Dtvoterissue.ToString())) 
                        {
                            objkraclientdetails2.Cvoterid = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtvoterissue = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "07":
                        if (string.IsNullOrEmpty(objkraclientdetails2.Crationcardno) && (string.IsNullOrEmpty(objkraclientdetails2.Crationcardplace)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtrationcardissue.ToString()) ))
                        {
                            objkraclientdetails2.Crationcardno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtrationcardissue = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "08":
                        // For a lease the reference goes to Cleaseno and the proof date to
                        // Dtplacelease; the place of lease is tested but never filled.
                        if ( string.IsNullOrEmpty(objkraclientdetails2.Cleaseno) && (string.IsNullOrEmpty(objkraclientdetails2.Cplaceoflease)) && ( string.IsNullOrEmpty(objkraclientdetails2.Dtplacelease.ToString()))) 
                        {
                            objkraclientdetails2.Cleaseno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtplacelease = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "09":
                        if (string.IsNullOrEmpty(objkraclientdetails2.Ctellbillno) && (string.IsNullOrEmpty(objkraclientdetails2.Ctelserviceprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dttellno.ToString())) )
                        {
                            objkraclientdetails2.Ctellbillno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dttellno = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "10":
                        if (string.IsNullOrEmpty(objkraclientdetails2.Celectricitybillno) && (string.IsNullOrEmpty(objkraclientdetails2.Celectricityprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtelectricitybill.ToString()))) 
                        {
                            objkraclientdetails2.Celectricitybillno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtelectricitybill = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "11":
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cgasbillno) && (string.IsNullOrEmpty(objkraclientdetails2.Cgasprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtgasbilldate.ToString())))
                        {
                            objkraclientdetails2.Cgasbillno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtgasbilldate = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "13":
                        // The society name is part of the empty test but is never filled; the
                        // reference goes to the maintenance bill number instead.
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cnameofsociety) && (string.IsNullOrEmpty(objkraclientdetails2.Cbillmaintno)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtbillmaint.ToString()))) 
                        {
                            objkraclientdetails2.Cbillmaintno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtbillmaint = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    // Code "31" copies nothing; it only needs the Aadhar number from the Client
                    // Information tab.
                    case "31":
                        if (string.IsNullOrEmpty(objClientInformationDetails.Uidaadhar))
                        { 
                            // The second switch repeats this test, so when CCoraddressproofcode is
                            // also "31" and the Aadhar number is empty, the error list gets two
                            // Aadhar entries.
                            objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "ClientMaster", CCONTROLNAME = "UID/Aadhar", CMESSAGE = "Aadhar Details are not given for Addhar as Address Proof code", CTABCOMPLETE = "Client Information" });
                        }
                        break;
                    case "14":
                        // Cinsurancetelnofen must also be empty for the copy to happen, but the
                        // reference lands only in the policy number.
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cinsurancetelnofen) && (string.IsNullOrEmpty(objkraclientdetails2.Cinsurancepolicyno)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtinsurancepolicy.ToString()))) 
                        {
                            objkraclientdetails2.Cinsurancepolicyno = objkraclientdetails1.Caddressproofrefid;
                            objkraclientdetails2.Dtinsurancepolicy = objkraclientdetails1.Daddressproofdate;

                        }
                        break;
                    case "99":
                        // Code "99" is filled only when nCallingfromimp is 0, and only the bill
                        // number is copied; no date field is set for this case.
                        if ((string.IsNullOrEmpty(objkraclientdetails2.COtherbillno)) && (string.IsNullOrEmpty(objkraclientdetails2.COtherserviceprovider))&& (objClientInformationDetails.nCallingfromimp == 0)) 
                        {
                            objkraclientdetails2.COtherbillno = objkraclientdetails1.Caddressproofrefid;


                        }
                        break;
                }
                // crtl is never assigned after being set to empty above, so the else branch is
                // always the one taken.
                if (!string.IsNullOrEmpty(crtl))
                { 
                AppControls.MessageHelper.Show(crtl, "Alert", "");
                CRUD.CancelTransaction();
                }
                else
                { 
            // The second pass runs after the copy above, so it reports a missing document only
            // when the fields are still empty, i.e. when the copy did not fill them either. The
            // switch here is on CCoraddressproofcode rather than Caddressproofcode, so the copy
            // and the check can look at different documents.
            switch (objkraclientdetails1 == null ? string.Empty : objkraclientdetails2 == null ? (Convert.ToString(objkraclientdetails1.CCoraddressproofcode) == "31" ? "31" : string.Empty) : Convert.ToString(objkraclientdetails1.CCoraddressproofcode))
                {
                    // Each case repeats the emptiness test of the same code in the first switch.
                    // For example, with Caddressproofcode "06" and CCoraddressproofcode "01", the
                    // voter id is filled by the copy, but the passport fields are tested here and
                    // an error is added if all four are still empty.
                    case "01":
                        if (string.IsNullOrEmpty(objkraclientdetails2.Cpassportno) && (string.IsNullOrEmpty(objkraclientdetails2.Cpassportplace)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtpassportissue.ToString())) && (string.IsNullOrEmpty(objkraclientdetails2.Dtpassportexpiry.ToString())))
                        {
                       objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Passport Details", CMESSAGE = "Passport Details are not given for Passport as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "02":
                if (string.IsNullOrEmpty(objkraclientdetails2.Cdrivinglicno) && string.IsNullOrEmpty(objkraclientdetails2.Cdrivissueplace) && (string.IsNullOrEmpty(objkraclientdetails2.Dtdrilicnovexpiry.ToString())) && (string.IsNullOrEmpty(objkraclientdetails2.Dtdrivlicnoissue.ToString()))) 
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Driving License Details", CMESSAGE = "Driving License Details are not given for Driving License as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "06":
                // Filling any one of the voter id, the place or the issue date is enough to pass.
                if (string.IsNullOrEmpty(objkraclientdetails2.Cvoterid) && (string.IsNullOrEmpty(objkraclientdetails2.Cvoterplace)) && string.IsNullOrEmpty(objkraclientdetails2.Dtvoterissue.ToString()))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Voter ID Details", CMESSAGE = " Voter ID Details are not given for Voter ID as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "07":
                if (string.IsNullOrEmpty(objkraclientdetails2.Crationcardno) && (string.IsNullOrEmpty(objkraclientdetails2.Crationcardplace)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtrationcardissue.ToString()))) 
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Voter ID Details", CMESSAGE = " Ration Card Details are not given for Ration Card as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "08":
                if ( string.IsNullOrEmpty(objkraclientdetails2.Cleaseno) && (string.IsNullOrEmpty(objkraclientdetails2.Cplaceoflease)) && ( string.IsNullOrEmpty(objkraclientdetails2.Dtplacelease.ToString()))) 
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "LEase Details", CMESSAGE = " Lease Details are not given for Lease as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "09":
                if (string.IsNullOrEmpty(objkraclientdetails2.Ctellbillno) && (string.IsNullOrEmpty(objkraclientdetails2.Ctelserviceprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dttellno.ToString())))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Telephone Details", CMESSAGE = "Telephone Details are not given for Telephone as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "10":
                if (string.IsNullOrEmpty(objkraclientdetails2.Celectricitybillno) && (string.IsNullOrEmpty(objkraclientdetails2.Celectricityprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtelectricitybill.ToString())))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Electricity Bill Details", CMESSAGE = "Electricity Bill Details are not given for Electricity as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "11":
                if (string.IsNullOrEmpty(objkraclientdetails2.Cgasbillno) && (string.IsNullOrEmpty(objkraclientdetails2.Cgasprovider)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtgasbilldate.ToString())))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Gas Bill Details", CMESSAGE = "Gas Bill Details are not given for Gas Bill as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "13":
                // A maintenance bill counts as given when any of the society name, the bill number
                // or the date is present.
                if (string.IsNullOrEmpty(objkraclientdetails2.Cnameofsociety) && (string.IsNullOrEmpty(objkraclientdetails2.Cbillmaintno)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtbillmaint.ToString()))) 
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Flat Maintanance Details", CMESSAGE = "Flat Maintanance Details are not given for Flat Maintanance as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "31":
                if (string.IsNullOrEmpty(objClientInformationDetails.Uidaadhar))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "ClientMaster", CCONTROLNAME = "Aadhar Details", CMESSAGE = " Aadhar Details are not given for Adhar as Address Proof code", CTABCOMPLETE = "Client Information" });
                    }
                    break;
            case "14":
                if (string.IsNullOrEmpty(objkraclientdetails2.Cinsurancetelnofen) && (string.IsNullOrEmpty(objkraclientdetails2.Cinsurancepolicyno)) && (string.IsNullOrEmpty(objkraclientdetails2.Dtinsurancepolicy.ToString())))
                    {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Insurance Details", CMESSAGE = " Insurance Details are not given for Insurance Details as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
            case "99":
                // Like the copy, this check is skipped when nCallingfromimp is not 0, so on that
                // path a missing other-bill detail is never reported.
                if ((string.IsNullOrEmpty(objkraclientdetails2.COtherbillno)) && (string.IsNullOrEmpty(objkraclientdetails2.COtherserviceprovider))&& (objClientInformationDetails.nCallingfromimp == 0)) 
                        {
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAII", CCONTROLNAME = "Other Details", CMESSAGE = "  Other Details are not given for Other Details as Address Proof code", CTABCOMPLETE = "KRA Details II" });
                    }
                    break;
        }

                    // An internet trading client needs a software provider value of at least 1.
                    if (objOtherdetails != null && Convert.ToInt16(objOtherdetails.Ninternettradingclient) == 1 && objOtherdetails.NInternetsoftware <1 )
                    {
                        // objOtherdetails is null on update when the Other Details tab was never
                        // opened, and the check is then skipped. Only a flag of exactly 1 applies,
                        // and a provider value of 0 or below fails.
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "OtherDetails", CCONTROLNAME = "Other Details-Internet Trading Client", CMESSAGE = "Internet Trading Software provider should not 0  for Internet Trading Client", CTABCOMPLETE = "Other Details" });
                    }

                // A Body Corporate with CIN flag "Y" must give a non-zero number of directors.
                if (objClientInformationDetails.Uccclientcategory.Trim() == "Body Corporate" && objkraclientdetails1 != null && objkraclientdetails1.CorpCinFlag == "Y" && objGroupTag != null && objGroupTag.NoofDirectors == 0)
                {
                    objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "KRAI", CCONTROLNAME = "Corporate CIN Flag", CMESSAGE = "No. of Directors to give for UCC category Body Corporate and CIN flag Y", CTABCOMPLETE = "KRA Details II" });
                }

                // Only a null income list is reported here; an empty list passes.
                if (lstOtherincomedetails == null)
                    {
                        // This can only trigger when the Other Details form exists and its income
                        // context is null, because otherwise an empty list was put in its place;
                        // lists are never nulled on update.
                        objErrorMsg.Add(new ClErrorMessageSC { CTABNAME = "OtherDetails", CCONTROLNAME = "Income Details", CMESSAGE = "Networth Details are not given in Other Details tab", CTABCOMPLETE = "Other Details" });
                    }
                    {
                        // Any collected error stops the save: the error grid is rebuilt from a
                        // copy of the list and the transaction is cancelled.
                        if (objErrorMsg != null && objErrorMsg.Count > 0)
                        {
                            // The list made here is replaced right away by the copy from ToList,
                            // so the grid receives a list separate from objErrorMsg.
                            List<ClErrorMessageSC> lstErrorMsg = new List<ClErrorMessageSC> { };
                            // A new error form is created and registered through GenerateForm on
                            // every failed save, before its grid is filled.
                            _ClErrorMessage = new ClErrorMessage(this);
                            GenerateForm(FormName.ClErrorMessage, _ClErrorMessage);
                            lstErrorMsg = (objErrorMsg).ToList<ClErrorMessageSC>();
                            _ClErrorMessage.GridColumnGenerator(lstErrorMsg);
                            // Cancelling here means no package is built and no upload is started
                            // for this attempt.
                            CRUD.CancelTransaction();
                        }
                        else
                        {
                            // On a clean save, the first open error list panel is closed, found by
                            // the type name of its content.
                            for (int i = 0; i <= MDIContainer.Items.Count - 1; i++)
                            {
                                // The content's ToString is compared with the full type name of
                                // ClErrorMessage, which is what object.ToString returns when a
                                // type does not override it. Only the first match is removed, and
                                // the break stops the loop right after the collection changes.
                                var item = MDIContainer.Items[i] as DevExpress.Xpf.Docking.DocumentPanel;
                                var d = item.Content;
                                if (d.ToString() == "FenraTo.ClientMaster.ClErrorMessage")
                                {
                                    MDIContainer.Items.Remove(item);
                                    break;
                                }
                            }

                            // The package always holds 44 entries, one for each section, because
                            // no Add below is conditional and null sections are passed to
                            // Serialize as they are.
                            List<ListContainer> msg = new List<ListContainer>();
                            // The order of these entries is positional: each slot is one section
                            // of the record, so adding, removing or reordering a line shifts every
                            // later section for whatever reads the package.
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objkraclientdetails1) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objkraclientdetails2) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstBankDetails) });
                            // The DP slot carries the list returned by AssignBankDpDetfaultValue,
                            // so whatever defaults that method applies are what gets saved.
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstDpDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objOtherInformation) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objBillDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstjobbing) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstdelivery) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstturnover) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstCarryfwd) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstExtraLevies) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objExtraCharges) });
                            // Client information is the thirteenth slot and is always a real
                            // object, never null.
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objClientInformationDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objextraDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstgroupMasterSC) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstContractparam) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objinstparam) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objMnominee) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objMGuardian) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstOtherincomedetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objOtherdetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstSegmentDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstProductDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstRemmisserDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstRemmisserExchDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstSmsDefine) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objUdefindDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objGroupTag) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objWapService) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objRemissierDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objclientAccessdetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objSecondhold) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objThirdHold) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objFatcaDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objFatcaDetailsI) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objSHFatcaDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objTHFatcaDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objNonIndFatcaDetails) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objCentralKycDetails) });
                            // When the product form or its commodity context is missing, this slot
                            // carries the empty list put in place at the start.
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(lstCommodityItem) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objSecondNominee) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objsecondGurd) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objthirdNominee) });
                            msg.Add(new ListContainer { ListItem = Serialization.Client.Serialize(objthirdgurd) });

                            // A blank first name does not add to the error list; focus moves to
                            // the first name box and the save is cancelled without uploading.
                            if (string.IsNullOrWhiteSpace(objClientInformationDetails.Firstname))
                            {
                                // By this point any open error list panel has already been closed.
                                // The focus call is queued on the dispatcher, and the package
                                // built above is discarded.
                                Dispatcher.BeginInvoke(() => { _ClientInformation.txtFirstName.Focus(); });
                                CRUD.CancelTransaction();
                            }
                            else
                            {
                                // The package is compressed and uploaded under a GUID-based file
                                // name, so each save gets its own file. Completion and failure are
                                // handled by the event handlers wired below, after StartUpload
                                // returns.
                                byte[] compressedBytes;
                                // The compressor turns the whole list of serialized sections into
                                // one byte array, and only those bytes are handed to the uploader.
                                compressedBytes = DeCompressor.ExecuteCompressInByte(msg);
                                // The name is "ClientMasterUpd_", then the GUID in its default
                                // 36-character hyphenated form, then ".txt". lcFilename and
                                // objUploader are class fields, so each new save replaces them.
                                lcFilename = "ClientMasterUpd_" + Guid.NewGuid().ToString() + ".txt";
                                objUploader = new Uploader(lcFilename, compressedBytes);
                                // Both handlers are attached before StartUpload is called, so the
                                // uploader has them in place before any upload work begins.
                                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                objUploader.StartUpload();
                            }
                        }
                    }
                }
            }
        }
    }
}
