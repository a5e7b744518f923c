/*
 * Adds and saves client master records on a tabbed screen. GenerateTab creates the tab page
 * controls and registers each one with GenerateForm. AddClick then clears the header fields and
 * calls AddClick on most of those pages with the current CRUD state string. It calls them without
 * null checks, so the pages must already exist. SaveClick reads every page's data contexts, fills
 * in defaults and copies values from the client information context into the other contexts. It
 * then serializes them in a fixed order, checks three required fields, and compresses and uploads
 * the result as a uniquely named file. FillDetails resets the client information context and sets
 * the _CtrlPressed flag that AddClick clears.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;
using Model;

namespace FenraTo.ClientMasterInst
{
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region Event Handler

        #region ADD CLICK
        /// <summary>
        /// Puts the screen into add mode unless a helper check blocks it. The header controls and
        /// every tab page must be reset together, because each page keeps its own data context and
        /// SaveClick later reads all of them.
        /// </summary>
        private void AddClick()
        {
            // When Helper.ClientAddEditChk returns true, addition is refused with a message and no
            // field, page or button state is changed.
            if (Helper.ClientAddEditChk())
            {
                AppControls.MessageHelper.Show("Record Addition has been disabled at your End.", "Client Addition");
            }
            else
            {
                // Pages and the data context are reset before fields are cleared, so no value from
                // a previously shown client survives into the new record.
                InitAllPages();
                NullDataContext();
                // The chained assignment clears both header boxes at once. A new client has no
                // back office id yet, so the BOID lookup is disabled while the dummy client
                // selector is enabled.
                seClientBOID.Text = ctxtclientname.Text = string.Empty;
                seClientBOID.IsEnabled = false;
                seDummyClient.IsEnabled = true;
                // FillDetails sets this flag to true outside the insert and update states. Add
                // mode starts with it cleared.
                _CtrlPressed = false;

                // Passing true makes the header lookups read-only and disables the BOID and
                // terminal lookups. This matches the disabled BOID set just above.
                EnableControls(true);
                MDIContainer.SelectedTabIndex = 0;
                // The CRUD state is stored as a string, and the same string is handed to each
                // page's AddClick below.
                UserAction.CrudState = CurrCRUDState.ToString();

                txtClientCode.Text = string.Empty;
                txtFullName.Text = string.Empty;
                txtTerminalid.Text = string.Empty;
                txtBranchCode.Text = string.Empty;
                seClientBOID.Text = string.Empty;
                ctxtclientname.Text = string.Empty;

                // A fresh ClientInformationSC must exist before _MinorDetails.AddClick runs,
                // because that page receives this exact instance as an argument.
                ClientInformationContext = new ClientInformationSC();
                // Back office id and first name are marked required. SaveClick also rejects an
                // empty back office id, PAN or full name before uploading.
                MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, true);
                MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, true);
                ClientInformationContext.IsReadOnly = false;
                // Client information is put into add mode before the other pages. The remisier and
                // grouping pages below read its branch lookup text, so they see whatever value
                // this call leaves there.
                _ClientInformation.AddClick(CurrCRUDState.ToString(), " ");
                // Clearing the shared cancel flag and the stored PAN detail keeps values from an
                // earlier cancelled or loaded record from leaking into the new one.
                _CheckCancel._CancelFlag = false;
                Clientcode.PanDetail = string.Empty;
                // Back office id and branch code are editable only while adding. A new client
                // needs both, and an existing one already has them.
                _ClientInformation.txtBackofficid.IsReadOnly = false;
                _ClientInformation.leBranchCode.IsReadOnly = false;

                // Each page switches to add mode with the same state string. The joint holder,
                // FATCA and central KYC pages built in GenerateTab receive no AddClick call here.
                _KRADetails1.AddClick(CurrCRUDState.ToString());
                _KRADetailsII.AddClick(CurrCRUDState.ToString());
                _BankDetails.AddClick(CurrCRUDState.ToString());
                _InstParameter.AddClick(CurrCRUDState.ToString());
                _MinorDetails.AddClick(CurrCRUDState.ToString(), ClientInformationContext);
                _BrokerageI.AddClick(CurrCRUDState.ToString());
                _BrokerageII.AddClick(CurrCRUDState.ToString());
                _BrokerageIII.AddClick(CurrCRUDState.ToString());
                _SmsUserDefine.AddClick(CurrCRUDState.ToString());
                _OtherDetails.AddClick(CurrCRUDState.ToString());
                _BillDetails.AddClick(CurrCRUDState.ToString());
                _RemissierDetails.AddClick(CurrCRUDState.ToString());
                // The branch code text from the client information page is passed in. This lets
                // the remisier page scope its data to that branch at the moment add mode starts.
                _RemissierDetails1.AddClick(CurrCRUDState.ToString(), _ClientInformation.leBranchCode.Text);
                _ProductDetails.AddClick(CurrCRUDState.ToString());
                _ExtraDetails.AddClick(CurrCRUDState.ToString());
                // Grouping also receives the branch code, and it must be set to add mode before
                // its sort family members are handed over on the next lines.
                _GroupingDetails.AddClick(CurrCRUDState.ToString(), _ClientInformation.leBranchCode.Text);
                ClientMasterDetails.IsExpanded = false;
                // The client information page takes the grouping page's sort family and sub-family
                // members. Both pages then work from the same values produced by grouping.
                _ClientInformation._getSortFamily = _GroupingDetails._getSortFamily;
                _ClientInformation._getSortSubFamily = _GroupingDetails._getSortSubFamily;
                // The Others button is enabled once the record is in a state that can be edited.
                CRUD.SetEnable(ButtonType.Others, true);
            }
        }
        #endregion

        #region Set controls enable and disable
        /// <summary>
        /// Builds a new instance of every tab page, replacing any earlier ones, and registers each
        /// with GenerateForm under its FormName key. BankDetails and MinorDetails take the
        /// ClientInformationContext current at construction time. _ClientInformation is not created
        /// here.
        /// </summary>
        private void GenerateTab()
        {
            try
            {
                _KRADetails1 = new KRADetailsI();
                _KRADetailsII = new KRADetailsII();
                // These two pages are constructed with the current ClientInformationContext, so it
                // should be assigned before GenerateTab runs.
                _BankDetails = new BankDetails(ClientInformationContext);
                _InstParameter = new InstitutionalParameter();
                _MinorDetails = new MinorDetails(ClientInformationContext);
                _BrokerageI = new BrokerageI();
                _BrokerageII = new BrokerageII();
                _BrokerageIII = new BrokerageIII();
                _SmsUserDefine = new SMSandDirectors();
                _OtherDetails = new OtherDetails();
                _BillDetails = new BillingDetails();
                _RemissierDetails = new RemissierDetails();
                _RemissierDetails1 = new RemisserDetails1();
                _ProductDetails = new ProductSegment();
                _ExtraDetails = new ExtraDetails();
                _GroupingDetails = new GroupingDetails();
                _JointHolders = new JointHolders();
                _FatcaDetails = new FatcaDetails();
                _FatcaDetails1 = new FatcaDetails1();
                _ShFatcaDetails = new SecondHolderFatcaDetails();
                _ThFatcaDetails = new ThirdHolderFatcaDetails();
                _NonIndFatcaDetails = new NonIndFatcaDetails();
                _CentralKycDetails = new CentralKycDetails();

                // Each page is registered under its own FormName. SaveClick's null checks treat a
                // page that was never created as absent and substitute empty data for it.
                GenerateForm(FormName.BankDPDetail, _BankDetails);
                GenerateForm(FormName.Institutional, _InstParameter);
                GenerateForm(FormName.NomineeDetails, _MinorDetails);
                GenerateForm(FormName.BillingDetails, _BillDetails);
                GenerateForm(FormName.BrokerageI, _BrokerageI);
                GenerateForm(FormName.BrokerageII, _BrokerageII);
                GenerateForm(FormName.BrokerageIII, _BrokerageIII);
                GenerateForm(FormName.RemissierDetails, _RemissierDetails);
                GenerateForm(FormName.RemissierDetails1, _RemissierDetails1);
                GenerateForm(FormName.SMS, _SmsUserDefine);
                GenerateForm(FormName.GroupingDetails, _GroupingDetails);
                GenerateForm(FormName.SegmentProduct, _ProductDetails);
                GenerateForm(FormName.OtherDetails, _OtherDetails);
                GenerateForm(FormName.ExtraDetails, _ExtraDetails);
                GenerateForm(FormName.KRAI, _KRADetails1);
                GenerateForm(FormName.KRAII, _KRADetailsII);
                GenerateForm(FormName.JointHolder, _JointHolders);
                GenerateForm(FormName.FATCA, _FatcaDetails);
                GenerateForm(FormName.FATCA1, _FatcaDetails1);
                GenerateForm(FormName.SHFATCA, _ShFatcaDetails);
                GenerateForm(FormName.THFATCA, _ThFatcaDetails);
                GenerateForm(FormName.NonIndFatca, _NonIndFatcaDetails);
                GenerateForm(FormName.CentralKycDetail, _CentralKycDetails);
                MDIContainer.SelectedTabIndex = 0;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }

        }

        /// <summary>
        /// A single flag switches the header between browse and edit modes. True makes every listed
        /// control read-only and disables the two BOID lookups. False makes them editable and
        /// enables the lookups.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            seClientBOID.IsReadOnly = IsTrue;
            // Only the client and terminal BOID lookups have their IsEnabled state toggled. The
            // remaining header controls are switched through IsReadOnly alone.
            seClientBOID.IsEnabled = !IsTrue;
            seTerminalBOID.IsReadOnly = IsTrue;
            seTerminalBOID.IsEnabled = !IsTrue;
            ctxtpancardno.IsReadOnly = IsTrue;
            cbcBranchCode.IsReadOnly = IsTrue;
            txtBranchName.IsReadOnly = IsTrue;
            cbcFamily.IsReadOnly = IsTrue;
            txtFamilyName.IsReadOnly = IsTrue;
            cbcSubGroup.IsReadOnly = IsTrue;
            txtSubGroupName.IsReadOnly = IsTrue;

        }
        #endregion
        #region SAVE CLICK
        /// <summary>
        /// Gathers every page's data into one ordered payload and uploads it. A failing check calls
        /// CRUD.CancelTransaction instead and uploads nothing.
        /// </summary>
        private void SaveClick()
        {
            // SaveFlag is set before any check runs and is not reset in this method, so it stays
            // true even when validation cancels the save.
            UserAction.SaveFlag = true;
            _CheckRemisserDetails();
            // If a page was never created, a fresh empty object or list is used instead. The
            // property writes and serialization below then always have a target in insert mode.
            var TmpKRADetails1Context = _KRADetails1 != null ? _KRADetails1.KRADetails1Context : new KraClientDetailsSC();
            var TmpKRADetailsIIContext = _KRADetailsII != null ? _KRADetailsII.KRADetailsIIContext : new KraClientDetailsIISC();
            var TmpBankDetailContext = _BankDetails != null ? _BankDetails.BankDetailContext : new List<BankDetailsSC>();
            var TmpDpDetailContext = _BankDetails != null ? _BankDetails.DpDetailContext : new List<DPDetailsSC>();
            var TmpBankDpDetailContext = _BankDetails != null ? _BankDetails.BankDpDetailContext : new BankandDpOtherDetailsSC();
            var TmpBillDetailsContext = _BillDetails != null ? _BillDetails.BillDetailsContext : new BillDetailsSC();
            var TmpJobbingDetailContext = _BrokerageI != null ? _BrokerageI.JobbingDetailContext : new List<JobbingBrokSC>();
            var TmpDeliveryDetailContext = _BrokerageI != null ? _BrokerageI.DeliveryDetailContext : new List<DeliveryBrokSC>();
            var TmpTurnoverDetailContext = _BrokerageI != null ? _BrokerageI.TurnoverDetailContext : new List<TurnoverBrokSC>();
            var TmpCarryfwdDetailContext = _BrokerageII != null ? _BrokerageII.CarryfwdDetailContext : new List<CarryForwardBrokSC>();
            var TmpExtraLeviesDetailContext = _BrokerageI != null ? _BrokerageI.ExtraLeviesContext : new List<ExtraLeviesChargesSC>();
            var TmpExtraChargesContext = _BrokerageIII != null ? _BrokerageIII.ExtraChargesContext : new ExtraChargesSC();
            var TmpClientInformationContext = _ClientInformation != null ? _ClientInformation.ClientInformationContext : new ClientInformationSC();
            var TmpExtraDetailContext = _ExtraDetails != null ? _ExtraDetails.ExtraDetailContext : new ExtraDetailsSC();
            var TmpGroupDetailContext = _GroupingDetails != null ? _GroupingDetails.GroupDetailContext : new List<getReferenceMasterSC>();
            var TmpContractParameterContext = _InstParameter != null ? _InstParameter.ContractParameterContext : new List<ContractParameterSC>();
            var TmpInstitutionParameterContext = _InstParameter != null ? _InstParameter.InstitutionParameterContext : new InstitutionalParameterSC();
            var TmpMinorNomineeContext = _MinorDetails != null ? _MinorDetails.MinorNomineeContext : new MinorandNomineeDetailsSC();
            var TmpMinorGuardianContext = _MinorDetails != null ? _MinorDetails.MinorGuardianContext : new MinorGuardianDetailsSC();
            var TmpOtherIncomeDetailContext = _OtherDetails != null ? _OtherDetails.OtherIncomeDetailContext : new List<OtherIncomeDetailsSC>();
            var TmpOtherDetailContext = _OtherDetails != null ? _OtherDetails.OtherDetailContext : new OtherDetailsSC();
            var TmpSegmentDetailContext = _ProductDetails != null ? _ProductDetails.SegmentDetailContext : new List<SegmentActivationDetailsSC>();
            var TmpProductDetailContext = _ProductDetails != null ? _ProductDetails.ProductDetailContext : new List<ProductActivationDetailsSC>();
            var TmpRemissierDetailContext = _RemissierDetails != null ? _RemissierDetails.RemissierDetailContext : new List<RemissierDetailSC>();
            var TmpRemissierDetail1Context = _RemissierDetails1 != null ? _RemissierDetails1.RemissierDetail1Context : new RemissierDetail1SC();
            var TmpRemissierExchDetailContext = _RemissierDetails != null ? _RemissierDetails.RemissierExchDetailContext : new List<RemissierExchDetailSC>();
            var TmpSmsDetailsContext = _SmsUserDefine != null ? _SmsUserDefine.SmsDetailsContext : new List<SmsDetailsSC>();
            var TmpUserDefineDetailContext = _SmsUserDefine != null ? _SmsUserDefine.UserDefineDetailContext : new UserdefinedDetailsSC();
            var TmpGroupDetailDataContext = _GroupingDetails != null ? _GroupingDetails.GroupDetailDataContext : new getGroupMasterSC();
            var TmpEnableWapServiceContext = _ExtraDetails != null ? _ExtraDetails.EnableWapServiceContext : new WapServiceDetailsSC();
            var TmpEnableClientAcessContext = _ExtraDetails != null ? _ExtraDetails.EnableClientAcessContext : new ClientAccessPasswordSC();
            var TmpSecondHolderContext = _JointHolders != null ? _JointHolders.SecondHolderContext : new SejointHolderDetailsSC();
            var TmpThirdHolderContext = _JointHolders != null ? _JointHolders.ThirdHolderContext : new ThirdJointHolderDetailsSC();
            var TmpFatcaDetailsContext = _FatcaDetails != null ? _FatcaDetails.FatcaDetailsContext : new FatcaDetailsSC();
            var TmpFatcaDetailsIContext = _FatcaDetails1 != null ? _FatcaDetails1.FatcaDetailsIContext : new FatcaDetailsISC();
            var TmpSHFatcaDetailsContext = _ShFatcaDetails != null ? _ShFatcaDetails.SHFatcaDetailsContext : new SecondHolderFatcaDetailsSC();
            var TmpTHFatcaDetailsContext = _ThFatcaDetails != null ? _ThFatcaDetails.THFatcaDetailsContext : new ThirdHolderFatcaDetailsSC();
            var TmpNonIndFatcaDetailsContext = _NonIndFatcaDetails != null ? _NonIndFatcaDetails.NonIndFatcaDetailsContext : new NonIndFatcaDetailsSC();
            var TmpCentralKycDetailContext = _CentralKycDetails != null ? _CentralKycDetails.CentralKycDetailContext : new CentralKycDetailsSC();

            // For the institutional categories listed, a missing business date defaults to today.
            // An empty place of incorporation takes the correspondence city, or the permanent city
            // when the correspondence city is empty. For example, with Citycor empty and Cityper
            // set, Cityper is used.
            if (TmpClientInformationContext.Uccclientcategory.Trim() == "Mutual Fund" || TmpClientInformationContext.Uccclientcategory.Trim() == "DFI" || TmpClientInformationContext.Uccclientcategory.Trim() == "Banks" || TmpClientInformationContext.Uccclientcategory.Trim() == "Insurance Companies" || TmpClientInformationContext.Uccclientcategory.Trim() == "DR" || TmpClientInformationContext.Uccclientcategory.Trim() == "FII" ||
                TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 1 Inst" || TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 2 Inst" || TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 3 Inst" || TmpClientInformationContext.Uccclientcategory.Trim() == "DORLELIO-NON Clients" || TmpClientInformationContext.Uccclientcategory.Trim() == "Body Corporate" || TmpClientInformationContext.Uccclientcategory.Trim() == "New Pension System")
            {
                TmpKRADetails1Context.dtbusinessdt = TmpKRADetails1Context.dtbusinessdt == null ? DateTime.Today : TmpKRADetails1Context.dtbusinessdt;
                TmpKRADetails1Context.Cplaceofincorporation = string.IsNullOrEmpty(TmpKRADetails1Context.Cplaceofincorporation) ? string.IsNullOrEmpty(TmpClientInformationContext.Citycor) ? TmpClientInformationContext.Cityper : TmpClientInformationContext.Citycor : TmpKRADetails1Context.Cplaceofincorporation;
            }


            // At least one of the institution, FII and warehousing flags must be set. If none is
            // set, the user is pointed at the institutional checkbox, the transaction is cancelled
            // and nothing is serialized.
            if (TmpClientInformationContext.Cinstitutionclient == false && TmpClientInformationContext.Cfiiclient == false && TmpClientInformationContext.Cwarehousingclient == false)
            {
                MessageHelper.Show("Institutional Client must be either INSTITUION or FII or WAREHOUSING ", "Message", _ClientInformation.chkInstitutionalClient);
                CRUD.CancelTransaction();
            }
            else
            {
                // For individual-style categories, an empty occupation description is filled with
                // the fixed code "99". A value the user already entered is kept.
                if ((TmpClientInformationContext.Uccclientcategory.Trim() == "Individual" || TmpClientInformationContext.Uccclientcategory.Trim() == "NRI" || TmpClientInformationContext.Uccclientcategory.Trim() == "Sole Propreitor" || TmpClientInformationContext.Uccclientcategory.Trim() == "QFI-I" || TmpClientInformationContext.Uccclientcategory.Trim() == "DORLELIO Clients" || TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 1 Individual" || TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 2 Individual" || TmpClientInformationContext.Uccclientcategory.Trim() == "FPI Category 3 Individual" || TmpClientInformationContext.Uccclientcategory.Trim() == "Other") && string.IsNullOrEmpty(TmpKRADetails1Context.Coccupationdesc))
                {
                    TmpKRADetails1Context.Coccupationdesc = "99";
                }
                // Flags entered on the client information page are copied into the other-detail,
                // institution-parameter and extra-charge contexts. Those contexts are what the
                // receiver gets for them.
                TmpOtherDetailContext.Nriclient = TmpClientInformationContext.Nriclient;
                TmpOtherDetailContext.Cmaintainportfolio = TmpClientInformationContext.Cmaintainportfolio;
                TmpOtherDetailContext.Nstorenetratein4Digit = TmpClientInformationContext.Nstorenetratein4Digit;
                // The boolean margin flag is stored as a number, so true becomes 1 and false
                // becomes 0.
                TmpInstitutionParameterContext.Nmarginalclient = TmpClientInformationContext.CMarginclient ? 1 : 0;
                TmpInstitutionParameterContext.InstPageBreak = TmpClientInformationContext.cInstitutionalpagebreak;
                // Print contract, print bill and active client are forced to true on every save,
                // overriding whatever the pages held.
                TmpOtherDetailContext.Cprintcontract = true;
                TmpOtherDetailContext.Cprintbill = true;
                // Unlike most lines here, this one writes directly to the _ExtraDetails page's
                // context rather than to the local fallback variable.
                _ExtraDetails.ExtraDetailContext.ActiveClient = true;
                TmpExtraChargesContext.Chargeservicetax = TmpClientInformationContext.Chargeservicetax;
                TmpExtraChargesContext.Chargeturnovertax = TmpClientInformationContext.Chargeturnovertax;
                TmpExtraChargesContext.Cstampcharges = TmpClientInformationContext.Cstampcharges;
                TmpExtraChargesContext.Cothercharges = TmpClientInformationContext.Cothercharges;
                TmpExtraChargesContext.Chargestttax = TmpClientInformationContext.Chargestttax;
                TmpExtraChargesContext.Cpassonlotwisebrok = TmpClientInformationContext.Cpassonlotwisebrok;
                TmpExtraChargesContext.Cashturnoverbrok = TmpClientInformationContext.Cashturnoverbrok;
                TmpExtraChargesContext.Cfobrokerage = TmpClientInformationContext.Cfobrokerage;
                // Family and sub-family values come from client information and overwrite those in
                // the grouping page's data context.
                TmpGroupDetailDataContext.Familycode = TmpClientInformationContext.Familycode;
                TmpGroupDetailDataContext.Familyname = TmpClientInformationContext.Familyname;
                TmpGroupDetailDataContext.CSubFamilycode = TmpClientInformationContext.CSubFamilycode;
                TmpGroupDetailDataContext.CSubFamilyname = TmpClientInformationContext.CSubFamilyname;
                // Three KRA code fields are set to the fixed value "04" on every save, whatever
                // the KRA page contained.
                TmpKRADetails1Context.Ccompanycode = "04";
                TmpKRADetails1Context.Caddressproofcode = "04";
                TmpKRADetails1Context.CCoraddressproofcode = "04";
                // Any income rows held by the page are discarded and replaced by one new row. The
                // year is the first four characters of gcFinancialYear, so a value shorter than
                // four characters throws here.
                TmpOtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
                TmpOtherIncomeDetailContext.Add(new OtherIncomeDetailsSC()
                {
                    Cyear = ((App)App.Current).gcFinancialYear.Substring(0, 4),
                    Dtnetworth = DateTime.Today,
                    Namlprofile = 0,
                    Nincome = 1,
                    Nnetworth = 1

                });
                // The new single-row list is written back to the OtherDetails page, so the page
                // and the payload hold the same list.
                _OtherDetails.OtherIncomeDetailContext = TmpOtherIncomeDetailContext;
                TmpExtraChargesContext.Conesidebrok = TmpClientInformationContext.Conesidebrok;
                TmpExtraChargesContext.Cdeliverybrok = TmpClientInformationContext.Cdeliverybrok;
                TmpOtherDetailContext.Cinstitutionclient = TmpClientInformationContext.Cinstitutionclient;
                TmpOtherDetailContext.Cfiiclient = TmpClientInformationContext.Cfiiclient;
                TmpOtherDetailContext.Cwarehousingclient = TmpClientInformationContext.Cwarehousingclient;
                // An empty or null charge code is replaced with a single space before
                // serialization, while a non-empty code is kept.
                TmpExtraDetailContext.cChargeCode = string.IsNullOrEmpty(TmpExtraDetailContext.cChargeCode) ? " " : TmpExtraDetailContext.cChargeCode;

                // When updating, the single-object contexts listed here are set to null for pages
                // that were never created. The empty defaults made above are then not sent in
                // place of existing data. List contexts keep their empty lists.
                if (CurrCRUDState == "Updated")
                {

                    if (_KRADetails1 == null) { TmpKRADetails1Context = null; }
                    if (_KRADetailsII == null) { TmpKRADetailsIIContext = null; }
                    if (_BankDetails == null) { TmpBankDpDetailContext = null; }
                    if (_BillDetails == null) { _BillDetails = null; }
                    if (_BrokerageIII == null) { TmpExtraChargesContext = null; }
                    if (_ExtraDetails == null) { TmpExtraDetailContext = null; }
                    if (_InstParameter == null) { TmpInstitutionParameterContext = null; }
                    if (_MinorDetails == null) { TmpMinorNomineeContext = null; }
                    if (_MinorDetails == null) { TmpMinorGuardianContext = null; }
                    if (_OtherDetails == null) { TmpOtherDetailContext = null; }
                    if (_RemissierDetails1 == null) { TmpRemissierDetail1Context = null; }
                    if (_SmsUserDefine == null) { TmpUserDefineDetailContext = null; }
                    if (_GroupingDetails == null) { TmpGroupDetailDataContext = null; }
                    if (_ExtraDetails == null) { TmpEnableWapServiceContext = null; }
                    if (_ExtraDetails == null) { TmpEnableClientAcessContext = null; }
                    if (_JointHolders == null) { TmpSecondHolderContext = null; }
                    if (_JointHolders == null) { TmpThirdHolderContext = null; }
                    if (_FatcaDetails == null) { TmpFatcaDetailsContext = null; }
                    if (_FatcaDetails1 == null) { TmpFatcaDetailsIContext = null; }
                    if (_ShFatcaDetails == null) { TmpSHFatcaDetailsContext = null; }
                    if (_ThFatcaDetails == null) { TmpTHFatcaDetailsContext = null; }
                    if (_NonIndFatcaDetails == null) { TmpNonIndFatcaDetailsContext = null; }
                    if (_CentralKycDetails == null) { TmpCentralKycDetailContext = null; }
                    if (_CommodityitemsSC == null) _CommodityitemsSC = null;
                }
                // Each entry carries only a serialized item with no name, so its position in this
                // list identifies it. Adding, removing or reordering entries changes what each
                // position means for anything that reads the uploaded file.
                List<ListContainer> listContainers = new List<ListContainer>();
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpKRADetails1Context) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpKRADetailsIIContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpBankDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpDpDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpBankDpDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpBillDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpJobbingDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpDeliveryDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpTurnoverDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpCarryfwdDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpExtraLeviesDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpExtraChargesContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpClientInformationContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpExtraDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpGroupDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpContractParameterContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpInstitutionParameterContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpMinorNomineeContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpMinorGuardianContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpOtherIncomeDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpOtherDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpSegmentDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpProductDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpRemissierDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpRemissierExchDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpSmsDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpUserDefineDetailContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpGroupDetailDataContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpEnableWapServiceContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpRemissierDetail1Context) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpEnableClientAcessContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpSecondHolderContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpThirdHolderContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpFatcaDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpFatcaDetailsIContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpSHFatcaDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpTHFatcaDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpNonIndFatcaDetailsContext) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(TmpCentralKycDetailContext) });
                // The commodity items field is serialized as it stands, and no page supplies a
                // fallback for it.
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(_CommodityitemsSC) });
                // Place holder for sending nominee and guardian
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(new SecondndNomineeDetailsSC()) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(new SecondGuardiandetail()) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(new ThirdNomineeDetailsSC()) });
                listContainers.Add(new ListContainer() { ListItem = Serialization.Client.Serialize(new ThirdGuardiandetails()) });

                // These checks run after the payload has been built, and the first failing field
                // wins in the order back office id, PAN, full name. Each failure cancels the
                // transaction without uploading.
                if (string.IsNullOrWhiteSpace(TmpClientInformationContext.Backofficeid))
                {
                    MessageHelper.Show("Back office cannot be left empty", "Message", _ClientInformation.txtBackofficid);
                    CRUD.CancelTransaction();
                }
                else if (string.IsNullOrWhiteSpace(TmpClientInformationContext.Pancardno))
                {
                    MessageHelper.Show("Pan Number cannot be left empty", "Message", _ClientInformation.txtPanCard);
                    CRUD.CancelTransaction();
                }
                else if (string.IsNullOrWhiteSpace(TmpClientInformationContext.Fullname))
                {
                    // An empty full name shows no message. Focus moves to the first name box
                    // through Dispatcher.BeginInvoke, so it happens after the current dispatcher
                    // work finishes.
                    Dispatcher.BeginInvoke(() => { _ClientInformation.txtFirstName.Focus(); });
                    CRUD.CancelTransaction();
                }
                else
                {
                    // The ordered list is compressed into a byte array. A new GUID in the file
                    // name, as in ClientMasterUpd_ followed by the GUID and .txt, keeps each save
                    // from colliding with an earlier one.
                    byte[] Data = DeCompressor.ExecuteCompressInByte(listContainers);
                    string FileName = "ClientMasterUpd_" + Guid.NewGuid().ToString() + ".txt";
                    // Each save replaces objUploader with a new Uploader. Both handlers are
                    // attached before StartUpload, so events raised once the upload starts reach
                    // them.
                    objUploader = new Uploader(FileName, Data);
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                }

            }

        }

        /// <summary>
        /// An upload failure only displays the uploader's message. This handler does not cancel the
        /// transaction or reset SaveFlag.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            AppControls.MessageHelper.Show(e.Message);
        }

        #endregion

        #region FILL METHOD
        /// <summary>
        /// Replaces the client information context with a new empty one. _CtrlPressed is set to
        /// true when the CRUD state is neither "Inserted" nor "Updated". In those two states the
        /// flag keeps its current value.
        /// </summary>
        public void FillDetails()
        {
            ClientInformationContext = new ClientInformationSC();

            if (CurrCRUDState != "Inserted" && CurrCRUDState != "Updated")
            {

                _CtrlPressed = true;
            }
        }
        #endregion

        #endregion
    }
}
