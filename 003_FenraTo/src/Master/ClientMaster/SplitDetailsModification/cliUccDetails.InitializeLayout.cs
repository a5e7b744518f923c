/*
 * Creates every editor, layout container and tab item that the control uses, and subscribes each
 * one to its event handlers as soon as it exists. The work is grouped by section: the header,
 * documents, KRA details, the three FATCA holder tabs, non-individual FATCA, central KYC, and
 * first- and second-holder KYC. Because handlers are attached before any item list or value is
 * assigned, later programmatic changes raise the same events that user input does. Several
 * handlers are shared: PopupOpenedEvent serves most combo, lookup and date editors,
 * ComboBoxKeyEvent serves a set of combo boxes, and the third-holder FATCA editors mostly reuse
 * the second-holder handlers. The method only constructs and wires objects; it adds nothing to a
 * container and sets no caption or value, so code that reads these fields depends on it having run
 * first.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.CustomControl;


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Layout

        /// <summary>
        /// Assigns a fresh instance to every field it touches. A second call therefore replaces the
        /// controls rather than stacking duplicate subscriptions on the old ones. The old instances
        /// keep their handlers but can no longer be reached through these fields.
        /// </summary>
        void InitializeLayout()
        {
            #region Header

            // The header objects are created first. Nothing in this method connects LayoutRoot to
            // the tab control, the pager or the editors that follow.
            LayoutRoot = new LayoutControl();
            crud = new AppControls.Operations();
            myPager = new MyPager();

            txtClientcode = new TextEdit();
            // txtClientcode is the only header text box given a handler. Its handler uses
            // LostFocus, so it runs once when the user leaves the box, not on every keystroke.
            txtClientcode.LostFocus += txtClientcode_LostFocus;

            navCrudOK = new AppControls.MyButtonEdit();
            // The Click handler is attached straight after construction, so the button is live as
            // soon as it is placed on screen.
            navCrudOK.Click += navCrudOK_Click;

            lytBtns = new LayoutGroup();
            // These four header text boxes get no handlers here, so nothing reacts while they are
            // edited.
            txtcode = new TextEdit();
            txtclname = new TextEdit();
            txtterminal = new TextEdit();
            txtpanno = new TextEdit();

            cboClientCat = new ComboBoxEdit();
            // The same KeyDown, PopupOpened and SelectedIndexChanged handlers are reused on
            // several combo boxes further down. A change to ComboBoxKeyEvent or PopupOpenedEvent
            // therefore affects all of them, not just the client category box.
            cboClientCat.KeyDown += ComboBoxKeyEvent;
            cboClientCat.PopupOpened += PopupOpenedEvent;
            // SelectedIndexChanged is attached before any items exist. When items are loaded or a
            // selection is set from code later, cboClientCat_SelectedIndexChanged runs just as it
            // would for a user pick.
            cboClientCat.SelectedIndexChanged += cboClientCat_SelectedIndexChanged;

            tabControl = new AppControls.MyTabControl();

            #endregion Header

            #region Documents

            // The documents tab is an sdkTabItem with its own LayoutControl, lyoutCtrl1. Each
            // document that follows has a number box with a LostFocus handler, a name or place box
            // without a handler, and one or two date editors wired to PopupOpenedEvent.
            TabSelection = new AppControls.sdkTabItem();
            lyoutCtrl1 = new LayoutControl();

            txtpassportno = new TextEdit();
            // The passport number follows the pattern: txtpassportno_LostFocus runs when focus
            // leaves the box, not on each keystroke.
            txtpassportno.LostFocus += txtpassportno_LostFocus;
            txtpassportplace = new TextEdit();
            dttxtpassport = new DateEdit();
            // Of the document dates, only the two passport dates also have Validate handlers.
            // Validate is raised while the editor validates its value, so those handlers can
            // reject a date before it is accepted, which the other document dates cannot do.
            dttxtpassport.Validate += dttxtpassport_Validate;
            dttxtpassport.PopupOpened += PopupOpenedEvent;
            dttxtxp = new DateEdit();
            dttxtxp.Validate += dttxtxp_Validate;
            dttxtxp.PopupOpened += PopupOpenedEvent;

            txtvoterid = new TextEdit();
            // From the voter ID group onward, every date editor gets only PopupOpenedEvent and
            // every number box only its own LostFocus handler.
            txtvoterid.LostFocus += txtvoterid_LostFocus;
            txtvoter = new TextEdit();
            dttxtvoter = new DateEdit();
            dttxtvoter.PopupOpened += PopupOpenedEvent;

            txtSociety = new TextEdit();
            txtSociety.LostFocus += txtSociety_LostFocus;
            txtsocietyname = new TextEdit();
            dttxtscobill = new DateEdit();
            dttxtscobill.PopupOpened += PopupOpenedEvent;

            txtLease = new TextEdit();
            txtLease.LostFocus += txtLease_LostFocus;
            txtleaseplace = new TextEdit();
            dttxtlease = new DateEdit();
            dttxtlease.PopupOpened += PopupOpenedEvent;

            txtresi = new TextEdit();
            txtresi.LostFocus += txtresi_LostFocus;
            txtresiplace = new TextEdit();
            dttxtresi = new DateEdit();
            dttxtresi.PopupOpened += PopupOpenedEvent;

            txtgasprovider = new TextEdit();
            txtgasprovider.LostFocus += txtgasprovider_LostFocus;
            txtgasbill = new TextEdit();
            dttxtgasbill = new DateEdit();
            dttxtgasbill.PopupOpened += PopupOpenedEvent;

            // The driving licence group has two date editors, dttxtdrv and dttxtdrvxp, both wired
            // to PopupOpenedEvent only. Unlike the passport dates, they have no Validate handler.
            txtdrvno = new TextEdit();
            txtdrvno.LostFocus += txtdrvno_LostFocus;
            txtdrivingplace = new TextEdit();
            dttxtdrv = new DateEdit();
            dttxtdrv.PopupOpened += PopupOpenedEvent;
            dttxtdrvxp = new DateEdit();
            dttxtdrvxp.PopupOpened += PopupOpenedEvent;

            txtrationno = new TextEdit();
            txtrationno.LostFocus += txtrationno_LostFocus;
            txtration = new TextEdit();
            dttxtration = new DateEdit();
            dttxtration.PopupOpened += PopupOpenedEvent;

            // The three name boxes have no handlers, so nothing runs when they change or lose
            // focus.
            txtfname = new TextEdit();
            txtmname = new TextEdit();
            txtlname = new TextEdit();

            txtinsurance = new TextEdit();
            txtinsurance.LostFocus += txtinsurance_LostFocus;
            txtinspolicy = new TextEdit();
            dttxtinsdate = new DateEdit();
            dttxtinsdate.PopupOpened += PopupOpenedEvent;

            txttelprovider = new TextEdit();
            txttelprovider.LostFocus += txttelprovider_LostFocus;
            txttelbill = new TextEdit();
            dttxttel = new DateEdit();
            dttxttel.PopupOpened += PopupOpenedEvent;

            txtelecprovider = new TextEdit();
            txtelecprovider.LostFocus += txtelecprovider_LostFocus;
            txtelecbill = new TextEdit();
            dttxtelec = new DateEdit();
            dttxtelec.PopupOpened += PopupOpenedEvent;

            // The txtuccname and txtuccperson boxes have no LostFocus handler, unlike the document
            // number boxes. Only the two date editors in this group have a handler.
            txtuccname = new TextEdit();
            dttxtuccagree = new DateEdit();
            dttxtuccagree.PopupOpened += PopupOpenedEvent;
            txtuccperson = new TextEdit();
            dttxtuccdob = new DateEdit();
            dttxtuccdob.PopupOpened += PopupOpenedEvent;

            // The registration group adds a fourth editor, txtregauth, which has no handler.
            txtregno = new TextEdit();
            txtregno.LostFocus += txtregno_LostFocus;
            txtregplace = new TextEdit();
            dttxtreg = new DateEdit();
            dttxtreg.PopupOpened += PopupOpenedEvent;
            txtregauth = new TextEdit();

            #endregion Documents

            #region KRA Details

            // The KRA tab uses lyoutCtrl3, which is a LayoutGroup rather than a LayoutControl like
            // the other tabs. In this region each editor is usually preceded by the LayoutItem
            // meant to hold it.
            tbiLDKRADet = new AppControls.sdkTabItem();
            lyoutCtrl3 = new LayoutGroup();

            lblEntity = new LayoutItem();
            txtEntity = new TextEdit();

            lblbusinessdt = new LayoutItem();
            dtpbusinessdt = new DateEdit();
            dtpbusinessdt.PopupOpened += PopupOpenedEvent;

            lblAppNo = new LayoutItem();
            txtpAppNo = new TextEdit();

            lblAppDate = new LayoutItem();
            dtpAppDate = new DateEdit();
            dtpAppDate.PopupOpened += PopupOpenedEvent;

            lblEnclPanCy = new LayoutItem();
            cbopPanCopyAttch = new ComboBoxEdit();
            // Like cboClientCat, this combo and the other KRA ComboBoxEdit fields wired the same
            // way share ComboBoxKeyEvent and PopupOpenedEvent.
            cbopPanCopyAttch.KeyDown += ComboBoxKeyEvent;
            cbopPanCopyAttch.PopupOpened += PopupOpenedEvent;

            lblID = new LayoutItem();
            cbopIDProof = new LookUpEdit();
            cbopIDProof.PopupOpened += PopupOpenedEvent;
            // cbopIDProof is a LookUpEdit that reacts through SelectedIndexChanged. Most other
            // lookups in the KRA section react through PopupClosed instead.
            cbopIDProof.SelectedIndexChanged += cbopIDProof_SelectedIndexChanged;

            lblPanExempted = new LayoutItem();
            cbopPanExempted = new ComboBoxEdit();
            cbopPanExempted.KeyDown += ComboBoxKeyEvent;
            cbopPanExempted.PopupOpened += PopupOpenedEvent;

            lblPanCategory = new LayoutItem();
            cbopPanExemptCategory = new LookUpEdit();
            cbopPanExemptCategory.PopupOpened += PopupOpenedEvent;
            // PopupClosed is raised whenever the drop-down closes, including when the user
            // dismisses it without choosing. cbopPanExemptCategory_PopupClosed can therefore run
            // with an unchanged value.
            cbopPanExemptCategory.PopupClosed += cbopPanExemptCategory_PopupClosed;

            lblPCompanyStatus = new LayoutItem();
            cbopCompanyStatus = new LookUpEdit();
            cbopCompanyStatus.PopupOpened += PopupOpenedEvent;
            // Like the PAN exemption category, the company status lookup reacts only when its
            // drop-down closes, through cbopCompanyStatus_PopupClosed.
            cbopCompanyStatus.PopupClosed += cbopCompanyStatus_PopupClosed;

            lblmarital = new LayoutItem();
            txtMarital = new ComboBoxEdit();
            txtMarital.KeyDown += ComboBoxKeyEvent;
            txtMarital.PopupOpened += PopupOpenedEvent;

            lblPOther = new LayoutItem();
            txtpComOtherDetail = new TextEdit();

            lblNationality = new LayoutItem();
            cbopNationality = new LookUpEdit();
            cbopNationality.PopupOpened += PopupOpenedEvent;
            // The nationality lookup reacts on LostFocus rather than on selection. Its handler
            // runs when the user leaves the editor, however the value was set.
            cbopNationality.LostFocus += cbopNationality_LostFocus;

            lblOther = new LayoutItem();
            // cbopOtherNationality has only PopupOpenedEvent, so picking a value in it runs no
            // handler of its own.
            cbopOtherNationality = new LookUpEdit();
            cbopOtherNationality.PopupOpened += PopupOpenedEvent;

            lblPISD = new LayoutItem();
            cbopResiStatus = new LookUpEdit();
            cbopResiStatus.PopupOpened += PopupOpenedEvent;

            lblPResiProof = new LayoutItem();
            cbopResiProof = new LookUpEdit();
            cbopResiProof.PopupOpened += PopupOpenedEvent;

            lblMainAddressProof = new LayoutItem();
            cbomainaddproof = new LookUpEdit();
            cbomainaddproof.PopupOpened += PopupOpenedEvent;
            // The main and correspondence address proofs form matching sets: a lookup with a
            // SelectedIndexChanged handler, a proof date editor and a proof ID text box. Changes
            // to one set usually need the matching change in the other.
            cbomainaddproof.SelectedIndexChanged += cbomainaddproof_SelectedIndexChanged;

            lblmainaddproofdt = new LayoutItem();
            dtpmainaddproofdt = new DateEdit();
            dtpmainaddproofdt.PopupOpened += PopupOpenedEvent;

            lblmainproofid = new LayoutItem();
            txtmainaddproofid = new TextEdit();

            lblCorrAddressProof = new LayoutItem();
            cboCorraddproof = new LookUpEdit();
            cboCorraddproof.PopupOpened += PopupOpenedEvent;
            cboCorraddproof.SelectedIndexChanged += cboCorraddproof_SelectedIndexChanged;

            lblcorraddproofdt = new LayoutItem();
            dtpcorraddproofdt = new DateEdit();
            dtpcorraddproofdt.PopupOpened += PopupOpenedEvent;

            lblcorrproofid = new LayoutItem();
            txtcorraddproofid = new TextEdit();

            // cbcFatherSpouse and cbcPreFix have only SelectedIndexChanged handlers and no
            // LayoutItem is created for them. They do not share ComboBoxKeyEvent or
            // PopupOpenedEvent.
            cbcFatherSpouse = new ComboBoxEdit();
            cbcFatherSpouse.SelectedIndexChanged += cbcFatherSpouse_SelectedIndexChanged;
            cbcPreFix = new ComboBoxEdit();
            cbcPreFix.SelectedIndexChanged += cbcPreFix_SelectedIndexChanged;
            txtFatherName = new TextEdit();

            lblBankCommDate = new LayoutItem();
            dtpbankDate = new DateEdit();
            dtpbankDate.PopupOpened += PopupOpenedEvent;

            lblPDocumentSubmitted = new LayoutItem();
            cbopDocumentSubmitted = new ComboBoxEdit();
            cbopDocumentSubmitted.KeyDown += ComboBoxKeyEvent;
            cbopDocumentSubmitted.PopupOpened += PopupOpenedEvent;

            lblOccupation = new LayoutItem();
            // The occupation lookup has three handlers: the shared PopupOpenedEvent,
            // cbopOccupation_LostFocus and cbopOccupation_SelectedIndexChanged. A single pick
            // followed by tabbing away raises both of its own handlers.
            cbopOccupation = new LookUpEdit();
            cbopOccupation.PopupOpened += PopupOpenedEvent;
            cbopOccupation.LostFocus += cbopOccupation_LostFocus;
            cbopOccupation.SelectedIndexChanged += cbopOccupation_SelectedIndexChanged;

            lblOccupDet = new LayoutItem();
            // txtpOccuOther has no handler, so changing its text alone triggers nothing.
            txtpOccuOther = new TextEdit();

            lblincorplace = new LayoutItem();
            txtincorplace = new TextEdit();

            lblotherinform = new LayoutItem();
            txtanyother = new TextEdit();

            lblamlcategory = new LayoutItem();
            cboamlcategory = new ComboBoxEdit();
            cboamlcategory.KeyDown += ComboBoxKeyEvent;
            cboamlcategory.PopupOpened += PopupOpenedEvent;
            // Among the KRA combo boxes, cboamlcategory is the only one that adds a
            // SelectedIndexChanged handler to the shared key and popup handlers.
            cboamlcategory.SelectedIndexChanged += cboamlcategory_SelectedIndexChanged;

            lbluccservice = new LayoutItem();
            cbouccrequired = new ComboBoxEdit();
            cbouccrequired.KeyDown += ComboBoxKeyEvent;
            cbouccrequired.PopupOpened += PopupOpenedEvent;

            lblcorpcin = new LayoutItem();
            txtcorcin = new TextEdit();

            lblcorflag = new LayoutItem();
            cbocorflag = new ComboBoxEdit();
            cbocorflag.KeyDown += ComboBoxKeyEvent;
            cbocorflag.PopupOpened += PopupOpenedEvent;

            lblnameofpersonIPV = new LayoutItem();
            txtPersonIPV = new TextEdit();

            lblipvdesign = new LayoutItem();
            txtDesigIpv = new TextEdit();

            lblipvorg = new LayoutItem();
            txtorgname = new TextEdit();

            lblmastpanclientcd = new LayoutItem();
            txtpanclientcode = new TextEdit();

            lblpanrelation = new LayoutItem();
            // lePanRelation is an AppControls.MyLookUpEdit rather than a plain LookUpEdit. It
            // carries both PopupClosed and SelectedIndexChanged, so one pick from the drop-down
            // can raise both of its handlers.
            lePanRelation = new AppControls.MyLookUpEdit();
            lePanRelation.PopupOpened += PopupOpenedEvent;
            lePanRelation.PopupClosed += lePanRelation_PopupClosed;
            lePanRelation.SelectedIndexChanged += lePanRelation_SelectedIndexChanged;

            lblnameasperpan = new LayoutItem();
            txtnameasperpan = new TextEdit();

            #endregion KRA Details

            #region Fatca

            // The first FATCA tab is built in the same way as the documents tab: an sdkTabItem
            // paired with its own LayoutControl, LayoutRootFatca.
            tbiLDFatca = new AppControls.sdkTabItem();
            LayoutRootFatca = new LayoutControl();

            // cbcDataSource has no handlers. The listed-exchange, FATCA category and address type
            // combos each react through SelectedIndexChanged.
            cbcDataSource = new ComboBoxEdit();
            cbcListedExch = new ComboBoxEdit();
            cbcListedExch.SelectedIndexChanged += cbcListedExch_SelectedIndexChanged;
            cbcFatcaCategory = new ComboBoxEdit();
            cbcFatcaCategory.SelectedIndexChanged += cbcFatcaCategory_SelectedIndexChanged;
            cbcAddressType = new ComboBoxEdit();
            cbcAddressType.SelectedIndexChanged += cbcAddressType_SelectedIndexChanged;

            cbcCountryBirth = new LookUpEdit();
            cbcCountryBirth.PopupOpened += PopupOpenedEvent;
            // The country-of-birth lookup reacts through PopupClosed. txtPlaceofBirth, which
            // follows it, has no handler.
            cbcCountryBirth.PopupClosed += cbcCountryBirth_PopupClosed;
            txtPlaceofBirth = new TextEdit();

            // The four ID proof lookup, tax residence lookup and taxpayer ID box sets are numbered
            // 1 to 4. Each lookup has its own PopupClosed handler carrying the same number, so a
            // new set needs its own pair of handlers.
            leIDProof1 = new LookUpEdit();
            leIDProof1.PopupOpened += PopupOpenedEvent;
            leIDProof1.PopupClosed += leIDProof1_PopupClosed;
            cbcTaxResi1 = new LookUpEdit();
            cbcTaxResi1.PopupOpened += PopupOpenedEvent;
            cbcTaxResi1.PopupClosed += cbcTaxResi1_PopupClosed;
            txtTaxPayId1 = new TextEdit();

            leIDProof2 = new LookUpEdit();
            leIDProof2.PopupOpened += PopupOpenedEvent;
            leIDProof2.PopupClosed += leIDProof2_PopupClosed;
            cbcTaxResi2 = new LookUpEdit();
            cbcTaxResi2.PopupOpened += PopupOpenedEvent;
            cbcTaxResi2.PopupClosed += cbcTaxResi2_PopupClosed;
            txtTaxPayID2 = new TextEdit();

            leIDProof3 = new LookUpEdit();
            leIDProof3.PopupOpened += PopupOpenedEvent;
            leIDProof3.PopupClosed += leIDProof3_PopupClosed;
            cbcTaxResi3 = new LookUpEdit();
            cbcTaxResi3.PopupOpened += PopupOpenedEvent;
            cbcTaxResi3.PopupClosed += cbcTaxResi3_PopupClosed;
            txtTaxPayID3 = new TextEdit();

            leIDProof4 = new LookUpEdit();
            leIDProof4.PopupOpened += PopupOpenedEvent;
            leIDProof4.PopupClosed += leIDProof4_PopupClosed;
            cbcTaxResi4 = new LookUpEdit();
            cbcTaxResi4.PopupOpened += PopupOpenedEvent;
            cbcTaxResi4.PopupClosed += cbcTaxResi4_PopupClosed;
            txtTaxPayID4 = new TextEdit();

            leSourceWealth = new LookUpEdit();
            leSourceWealth.PopupOpened += PopupOpenedEvent;
            leSourceWealth.PopupClosed += leSourceWealth_PopupClosed;

            cbcCorpService = new ComboBoxEdit();
            // cbcCorpService gets only a PopupClosed handler. It does not use PopupOpenedEvent
            // like the lookups around it.
            cbcCorpService.PopupClosed += cbcCorpService_PopupClosed;

            leTaxExmptCode = new LookUpEdit();
            leTaxExmptCode.PopupOpened += PopupOpenedEvent;
            // The tax exemption code lookup has the shared PopupOpenedEvent and its own
            // leTaxExmptCode_PopupClosed.
            leTaxExmptCode.PopupClosed += leTaxExmptCode_PopupClosed;

            cbcFIIFlag = new ComboBoxEdit();
            // Here the GIIN field is a ComboBoxEdit with a SelectedIndexChanged handler. In the
            // second- and third-holder tabs the matching field is a plain TextEdit with no
            // handler.
            cbcGIINno = new ComboBoxEdit();
            cbcGIINno.SelectedIndexChanged += cbcGIINno_SelectedIndexChanged;
            cbcNatureBusiness = new ComboBoxEdit();

            ctxtForeignadd1 = new TextEdit();
            ctxtForeignadd2 = new TextEdit();
            ctxtForeignadd3 = new TextEdit();

            cbcForeignCountry = new ComboBoxEdit();
            // The foreign country and state combos use EditValueChanged, which is raised for any
            // change to the value, whether typed, picked or set from code. These handlers are
            // named without the Foreign prefix: cbcCountry_EditValueChanged and
            // cbcState_EditValueChanged.
            cbcForeignCountry.EditValueChanged += cbcCountry_EditValueChanged;
            cbcForeignCountry.PopupOpened += PopupOpenedEvent;

            // Foreign state and city each get both a combo box and a text box, each with its own
            // LayoutItem. This method creates all four and makes none of them visible or hidden.
            lytForeignStatecmb = new LayoutItem();
            cbcForeignState = new ComboBoxEdit();
            cbcForeignState.EditValueChanged += cbcState_EditValueChanged;
            cbcForeignState.PopupOpened += PopupOpenedEvent;

            lytForeignStatetxt = new LayoutItem();
            txtForeignState = new TextEdit();

            lytForeignCitycmb = new LayoutItem();
            cbcForeignCity = new ComboBoxEdit();
            // cbcForeignCity has no change handler. Of the foreign address combos, only the
            // country and state changes reach code.
            cbcForeignCity.PopupOpened += PopupOpenedEvent;

            lytCitytxt = new LayoutItem();
            txtForeignCity = new TextEdit();

            nForeignpincode = new TextEdit();
            // The foreign pin code and mobile boxes react on LostFocus. The telephone and fax
            // boxes between them have no handlers.
            nForeignpincode.LostFocus += nForeignpincode_LostFocus;
            nForeigntel1 = new TextEdit();
            nForeignfaxno = new TextEdit();
            nForeignmobile = new TextEdit();
            nForeignmobile.LostFocus += nForeignmobile_LostFocus;

            #endregion Fatca

            #region Fatca Holders

            // This tab has its own sdkTabItem and LayoutControl, LayoutRootFatca1. It holds
            // per-holder birth details, residency check boxes, tax payer reasons and the CRS
            // declaration date.
            tbiLDFatca1 = new AppControls.sdkTabItem();
            LayoutRootFatca1 = new LayoutControl();

            // The first set has only text boxes for country code and city of birth. The se, th and
            // Gur sets that follow each add a nationality ComboBoxEdit with a PopupClosed handler
            // and a country-of-birth LookUpEdit with PopupOpenedEvent only.
            txtCountryCodeFH = new TextEdit();
            txtCityofBirthFH = new TextEdit();

            cbcNationalityse = new ComboBoxEdit();
            cbcNationalityse.PopupOpened += PopupOpenedEvent;
            cbcNationalityse.PopupClosed += cbcNationalityse_PopupClosed;
            cbcCountryBirthse = new LookUpEdit();
            cbcCountryBirthse.PopupOpened += PopupOpenedEvent;
            txtCountryCodeSE = new TextEdit();
            txtCityofBirthSE = new TextEdit();

            cbcNationalityth = new ComboBoxEdit();
            cbcNationalityth.PopupOpened += PopupOpenedEvent;
            cbcNationalityth.PopupClosed += cbcNationalityth_PopupClosed;
            cbcCountryBirthth = new LookUpEdit();
            cbcCountryBirthth.PopupOpened += PopupOpenedEvent;
            txtCountryCodeTh = new TextEdit();
            txtCityofBirthTh = new TextEdit();

            cbcNationalityGur = new ComboBoxEdit();
            cbcNationalityGur.PopupOpened += PopupOpenedEvent;
            cbcNationalityGur.PopupClosed += cbcNationalityGur_PopupClosed;
            cbcCountryBirthGur = new LookUpEdit();
            cbcCountryBirthGur.PopupOpened += PopupOpenedEvent;
            txtCountryCodeGur = new TextEdit();
            txtCityofBirthGur = new TextEdit();

            // The three residency check boxes have no handlers. Their state matters only when
            // other code reads them.
            chkInUsResident = new CheckEdit();
            chkInPerResident = new CheckEdit();
            chkInUsCitizen = new CheckEdit();

            // Each of the four tax payer reason lookups has its own numbered PopupClosed handler
            // and a paired text box with no handler.
            leTaxPayReason1 = new LookUpEdit();
            leTaxPayReason1.PopupOpened += PopupOpenedEvent;
            leTaxPayReason1.PopupClosed += leTaxPayReason1_PopupClosed;
            txtTaxPayReason1 = new TextEdit();

            leTaxPayReason2 = new LookUpEdit();
            leTaxPayReason2.PopupOpened += PopupOpenedEvent;
            leTaxPayReason2.PopupClosed += leTaxPayReason2_PopupClosed;
            txtTaxPayReason2 = new TextEdit();

            leTaxPayReason3 = new LookUpEdit();
            leTaxPayReason3.PopupOpened += PopupOpenedEvent;
            leTaxPayReason3.PopupClosed += leTaxPayReason3_PopupClosed;
            txtTaxPayReason3 = new TextEdit();

            leTaxPayReason4 = new LookUpEdit();
            leTaxPayReason4.PopupOpened += PopupOpenedEvent;
            leTaxPayReason4.PopupClosed += leTaxPayReason4_PopupClosed;
            txtTaxPayReason4 = new TextEdit();

            // dtcrsdeclartion gets no handler and does not use PopupOpenedEvent, unlike most other
            // date editors in this method.
            dtcrsdeclartion = new DateEdit();

            #endregion Fatca Holders

            #region Second Holder Fatca

            // The second-holder FATCA tab repeats the first-holder FATCA editors with SH names and
            // its own LayoutControl, LayoutRootShFatca. It has no country-of-birth lookup and no
            // foreign address editors.
            tbiSHLDFatca = new AppControls.sdkTabItem();
            LayoutRootShFatca = new LayoutControl();

            cbcSHDataSource = new ComboBoxEdit();
            cbcSHListedExch = new ComboBoxEdit();
            cbcSHListedExch.SelectedIndexChanged += cbcSHListedExch_SelectedIndexChanged;
            cbcSHFatcaCategory = new ComboBoxEdit();
            cbcSHFatcaCategory.SelectedIndexChanged += cbcSHFatcaCategory_SelectedIndexChanged;
            cbcSHAddressType = new ComboBoxEdit();
            cbcSHAddressType.SelectedIndexChanged += cbcSHAddressType_SelectedIndexChanged;
            txtSHPlaceofBirth = new TextEdit();
            cbcSHNatureBusiness = new ComboBoxEdit();

            leSHIDProof1 = new LookUpEdit();
            // In this tab PopupClosed is subscribed before PopupOpened. The two are separate
            // events, so the order of these lines does not change when either handler runs.
            leSHIDProof1.PopupClosed += leSHIDProof1_PopupClosed;
            leSHIDProof1.PopupOpened += PopupOpenedEvent;
            cbcSHTaxResi1 = new LookUpEdit();
            // The SH tax residence lookups 1, 2 and 4 get only PopupOpenedEvent. Only number 3
            // also gets a PopupClosed handler, cbcSHTaxResi3_PopupClosed.
            cbcSHTaxResi1.PopupOpened += PopupOpenedEvent;
            txtSHTaxPayId1 = new TextEdit();

            leSHIDProof2 = new LookUpEdit();
            leSHIDProof2.PopupClosed += leSHIDProof2_PopupClosed;
            leSHIDProof2.PopupOpened += PopupOpenedEvent;
            cbcSHTaxResi2 = new LookUpEdit();
            cbcSHTaxResi2.PopupOpened += PopupOpenedEvent;
            txtSHTaxPayID2 = new TextEdit();

            leSHIDProof3 = new LookUpEdit();
            leSHIDProof3.PopupClosed += leSHIDProof3_PopupClosed;
            leSHIDProof3.PopupOpened += PopupOpenedEvent;
            cbcSHTaxResi3 = new LookUpEdit();
            cbcSHTaxResi3.PopupClosed += cbcSHTaxResi3_PopupClosed;
            cbcSHTaxResi3.PopupOpened += PopupOpenedEvent;
            txtSHTaxPayID3 = new TextEdit();

            leSHIDProof4 = new LookUpEdit();
            leSHIDProof4.PopupClosed += leSHIDProof4_PopupClosed;
            leSHIDProof4.PopupOpened += PopupOpenedEvent;
            cbcSHTaxResi4 = new LookUpEdit();
            cbcSHTaxResi4.PopupOpened += PopupOpenedEvent;
            txtSHTaxPayID4 = new TextEdit();

            leSHSourceWealth = new LookUpEdit();
            leSHSourceWealth.PopupClosed += leSHSourceWealth_PopupClosed;
            leSHSourceWealth.PopupOpened += PopupOpenedEvent;

            cbcSHCorpService = new ComboBoxEdit();
            cbcSHCorpService.PopupClosed += cbcSHCorpService_PopupClosed;

            leSHTaxExmptCode = new LookUpEdit();
            leSHTaxExmptCode.PopupOpened += PopupOpenedEvent;
            leSHTaxExmptCode.PopupClosed += leSHTaxExmptCode_PopupClosed;

            cbcSHFIIFlag = new ComboBoxEdit();
            // The second-holder GIIN is a plain TextEdit with no handler, so nothing reacts when
            // it changes.
            txtSHGIINno = new TextEdit();

            chkSHUSResident = new CheckEdit();
            chkSHPerResident = new CheckEdit();
            // As in the holders tab, the second-holder residency check boxes have no handlers.
            chkSHUSCitizen = new CheckEdit();

            leSHTaxPayReason1 = new LookUpEdit();
            leSHTaxPayReason1.PopupOpened += PopupOpenedEvent;
            leSHTaxPayReason1.PopupClosed += leSHTaxPayReason1_PopupClosed;
            txtSHTaxPayReason1 = new TextEdit();

            leSHTaxPayReason2 = new LookUpEdit();
            leSHTaxPayReason2.PopupOpened += PopupOpenedEvent;
            leSHTaxPayReason2.PopupClosed += leSHTaxPayReason2_PopupClosed;
            txtSHTaxPayReason2 = new TextEdit();

            leSHTaxPayReason3 = new LookUpEdit();
            leSHTaxPayReason3.PopupOpened += PopupOpenedEvent;
            leSHTaxPayReason3.PopupClosed += leSHTaxPayReason3_PopupClosed;
            txtSHTaxPayReason3 = new TextEdit();

            leSHTaxPayReason4 = new LookUpEdit();
            leSHTaxPayReason4.PopupOpened += PopupOpenedEvent;
            leSHTaxPayReason4.PopupClosed += leSHTaxPayReason4_PopupClosed;
            txtSHTaxPayReason4 = new TextEdit();

            // The second-holder declaration date has no handlers at all.
            dtcrsdeclarationSH = new DateEdit();

            #endregion Second Holder Fatca

            #region Third Holder Fatca

            // The third-holder FATCA tab reuses most second-holder handlers rather than having its
            // own. Editing one of those handlers changes behaviour on both tabs, and a handler
            // that needs to know which holder raised it must inspect the sender.
            tbiTHLDFatca = new AppControls.sdkTabItem();
            LayoutRootThFatca = new LayoutControl();

            cbcTHDataSource = new ComboBoxEdit();
            cbcTHListedExch = new ComboBoxEdit();
            // The third holder's listed-exchange, FATCA category and address type combos all route
            // into the cbcSH handlers.
            cbcTHListedExch.SelectedIndexChanged += cbcSHListedExch_SelectedIndexChanged;
            cbcTHFatcaCategory = new ComboBoxEdit();
            cbcTHFatcaCategory.SelectedIndexChanged += cbcSHFatcaCategory_SelectedIndexChanged;
            cbcTHAddressType = new ComboBoxEdit();
            cbcTHAddressType.SelectedIndexChanged += cbcSHAddressType_SelectedIndexChanged;
            txtTHPlaceofBirth = new TextEdit();
            cbcTHNatureBusiness = new ComboBoxEdit();

            leTHIDProof1 = new LookUpEdit();
            // The third holder's ID proof lookups 1 to 4 close into the matching leSHIDProof
            // handlers.
            leTHIDProof1.PopupClosed += leSHIDProof1_PopupClosed;
            leTHIDProof1.PopupOpened += PopupOpenedEvent;
            cbcTHTaxResi1 = new LookUpEdit();
            cbcTHTaxResi1.PopupOpened += PopupOpenedEvent;
            txtTHTaxPayId1 = new TextEdit();

            leTHIDProof2 = new LookUpEdit();
            leTHIDProof2.PopupClosed += leSHIDProof2_PopupClosed;
            leTHIDProof2.PopupOpened += PopupOpenedEvent;
            cbcTHTaxResi2 = new LookUpEdit();
            cbcTHTaxResi2.PopupOpened += PopupOpenedEvent;
            txtTHTaxPayID2 = new TextEdit();

            leTHIDProof3 = new LookUpEdit();
            leTHIDProof3.PopupClosed += leSHIDProof3_PopupClosed;
            leTHIDProof3.PopupOpened += PopupOpenedEvent;
            cbcTHTaxResi3 = new LookUpEdit();
            // As on the second-holder tab, only tax residence lookup 3 has a PopupClosed handler,
            // and it is the second holder's cbcSHTaxResi3_PopupClosed.
            cbcTHTaxResi3.PopupClosed += cbcSHTaxResi3_PopupClosed;
            cbcTHTaxResi3.PopupOpened += PopupOpenedEvent;
            txtTHTaxPayID3 = new TextEdit();

            leTHIDProof4 = new LookUpEdit();
            leTHIDProof4.PopupClosed += leSHIDProof4_PopupClosed;
            leTHIDProof4.PopupOpened += PopupOpenedEvent;
            cbcTHTaxResi4 = new LookUpEdit();
            cbcTHTaxResi4.PopupOpened += PopupOpenedEvent;
            txtTHTaxPayID4 = new TextEdit();

            leTHSourceWealth = new LookUpEdit();
            leTHSourceWealth.PopupClosed += leSHSourceWealth_PopupClosed;
            leTHSourceWealth.PopupOpened += PopupOpenedEvent;

            cbcTHCorpService = new ComboBoxEdit();
            // Corporate service is the one third-holder editor here with its own handler,
            // cbcTHCorpService_PopupClosed, instead of the second-holder one.
            cbcTHCorpService.PopupClosed += cbcTHCorpService_PopupClosed;

            leTHTaxExmptCode = new LookUpEdit();
            leTHTaxExmptCode.PopupOpened += PopupOpenedEvent;
            // The tax exemption code and tax payer reason lookups on this tab also close into the
            // leSH handlers.
            leTHTaxExmptCode.PopupClosed += leSHTaxExmptCode_PopupClosed;

            cbcTHFIIFlag = new ComboBoxEdit();
            txtTHGIINno = new TextEdit();

            chkTHUSResident = new CheckEdit();
            chkTHPerResident = new CheckEdit();
            chkTHUSCitizen = new CheckEdit();

            leTHTaxPayReason1 = new LookUpEdit();
            leTHTaxPayReason1.PopupOpened += PopupOpenedEvent;
            leTHTaxPayReason1.PopupClosed += leSHTaxPayReason1_PopupClosed;
            txtTHTaxPayReason1 = new TextEdit();

            leTHTaxPayReason2 = new LookUpEdit();
            leTHTaxPayReason2.PopupOpened += PopupOpenedEvent;
            leTHTaxPayReason2.PopupClosed += leSHTaxPayReason2_PopupClosed;
            txtTHTaxPayReason2 = new TextEdit();

            leTHTaxPayReason3 = new LookUpEdit();
            leTHTaxPayReason3.PopupOpened += PopupOpenedEvent;
            leTHTaxPayReason3.PopupClosed += leSHTaxPayReason3_PopupClosed;
            txtTHTaxPayReason3 = new TextEdit();

            leTHTaxPayReason4 = new LookUpEdit();
            leTHTaxPayReason4.PopupOpened += PopupOpenedEvent;
            leTHTaxPayReason4.PopupClosed += leSHTaxPayReason4_PopupClosed;
            txtTHTaxPayReason4 = new TextEdit();

            // The third-holder declaration date has no handlers, like its first- and second-holder
            // counterparts.
            dtcrsdeclarationTH = new DateEdit();

            #endregion Third Holder Fatca

            #region Non Individual Fatca

            // The non-individual FATCA tab has its own sdkTabItem and LayoutControl,
            // LayoutRootNonIndividual.
            tbiNonIndividualFatcah = new AppControls.sdkTabItem();
            LayoutRootNonIndividual = new LayoutControl();

            cbcFatcaStatus = new ComboBoxEdit();
            // cbcFatcaStatus reacts through SelectedIndexChanged. Since this is attached before
            // items are loaded, setting its selection from code also runs
            // cbcFatcaStatus_SelectedIndexChanged.
            cbcFatcaStatus.SelectedIndexChanged += cbcFatcaStatus_SelectedIndexChanged;
            cbcFatcaStatus.PopupOpened += PopupOpenedEvent;

            cbcNonIndFIIFlag = new ComboBoxEdit();
            // The FII flag and entity type combos each carry both PopupClosed and
            // SelectedIndexChanged. One pick from the drop-down can run two handlers on the same
            // control.
            cbcNonIndFIIFlag.PopupClosed += cbcNonIndFIIFlag_PopupClosed;
            cbcNonIndFIIFlag.SelectedIndexChanged += cbcNonIndFIIFlag_SelectedIndexChanged;
            cbcNonIndFIIFlag.PopupOpened += PopupOpenedEvent;

            cbcNonIndFIICategory = new ComboBoxEdit();
            // The FII category, entity category and both ISIC code combos have only
            // PopupOpenedEvent, so selecting in them runs no handler of their own.
            cbcNonIndFIICategory.PopupOpened += PopupOpenedEvent;

            cbcNonIndEntityType = new ComboBoxEdit();
            cbcNonIndEntityType.PopupClosed += cbcNonIndEntityType_PopupClosed;
            cbcNonIndEntityType.SelectedIndexChanged += cbcNonIndEntityType_SelectedIndexChanged;
            cbcNonIndEntityType.PopupOpened += PopupOpenedEvent;

            cbcNonIndEntCategory = new ComboBoxEdit();
            cbcNonIndEntCategory.PopupOpened += PopupOpenedEvent;

            cbcNonIndISICLocalCode = new ComboBoxEdit();
            cbcNonIndISICLocalCode.PopupOpened += PopupOpenedEvent;

            cbcNonIndISICGlobalCode = new ComboBoxEdit();
            cbcNonIndISICGlobalCode.PopupOpened += PopupOpenedEvent;

            cbcCoutryofRegistration = new LookUpEdit();
            cbcCoutryofRegistration.PopupOpened += PopupOpenedEvent;
            // The country of registration is a LookUpEdit that reacts through
            // SelectedIndexChanged, not PopupClosed.
            cbcCoutryofRegistration.SelectedIndexChanged += cbcCoutryofRegistration_SelectedIndexChanged;

            txtNonIndGIINNo = new TextEdit();
            // The GIIN number box and the two check boxes have no handlers.
            chkSubUSOwner = new CheckEdit();
            chkW8BEN = new CheckEdit();

            #endregion Non Individual Fatca

            #region Central KYC

            // The central KYC tab uses the AppControls editor types, MyComboBoxEdit and
            // MyLookUpEdit, rather than the plain DevExpress ones. Each selectable editor gets
            // PopupOpenedEvent plus its own SelectedIndexChanged handler.
            tbiCentralKycDetail = new AppControls.sdkTabItem();
            LayoutRootCentralKycDetail = new LayoutControl();

            cbcAccountTypeFlag = new AppControls.MyComboBoxEdit();
            cbcAccountTypeFlag.PopupOpened += PopupOpenedEvent;
            cbcAccountTypeFlag.SelectedIndexChanged += cbcAccountTypeFlag_SelectedIndexChanged;

            leAccountHolderType = new AppControls.MyLookUpEdit();
            leAccountHolderType.PopupOpened += PopupOpenedEvent;
            leAccountHolderType.SelectedIndexChanged += leAccountHolderType_SelectedIndexChanged;

            cbcAccountType = new AppControls.MyComboBoxEdit();
            cbcAccountType.PopupOpened += PopupOpenedEvent;
            cbcAccountType.SelectedIndexChanged += cbcAccountType_SelectedIndexChanged;

            // The mother's maiden name, identification number and KYC verification text boxes have
            // no handlers.
            txtMothersMaidenName = new TextEdit();

            leCountryIncorp = new AppControls.MyLookUpEdit();
            leCountryIncorp.PopupOpened += PopupOpenedEvent;
            leCountryIncorp.SelectedIndexChanged += leCountryIncorp_SelectedIndexChanged;

            leCountryResidence = new AppControls.MyLookUpEdit();
            leCountryResidence.PopupOpened += PopupOpenedEvent;
            leCountryResidence.SelectedIndexChanged += leCountryResidence_SelectedIndexChanged;

            cbcCorAddressType = new AppControls.MyComboBoxEdit();
            cbcCorAddressType.PopupOpened += PopupOpenedEvent;
            cbcCorAddressType.SelectedIndexChanged += cbcCorAddressType_SelectedIndexChanged;

            cbcPerAddressType = new AppControls.MyComboBoxEdit();
            cbcPerAddressType.PopupOpened += PopupOpenedEvent;
            cbcPerAddressType.SelectedIndexChanged += cbcPerAddressType_SelectedIndexChanged;

            cbcIdentificationType = new AppControls.MyComboBoxEdit();
            cbcIdentificationType.PopupOpened += PopupOpenedEvent;
            cbcIdentificationType.SelectedIndexChanged += cbcIdentificationType_SelectedIndexChanged;

            txtIdentificationNumber = new TextEdit();

            leTinIssuingCountry = new AppControls.MyLookUpEdit();
            leTinIssuingCountry.PopupOpened += PopupOpenedEvent;
            leTinIssuingCountry.SelectedIndexChanged += leTinIssuingCountry_SelectedIndexChanged;

            cbcRiskCategory = new AppControls.MyComboBoxEdit();
            cbcRiskCategory.PopupOpened += PopupOpenedEvent;
            cbcRiskCategory.SelectedIndexChanged += cbcRiskCategory_SelectedIndexChanged;

            txtKycVerificationBranch = new TextEdit();
            txtKycVerificationEmpCode = new TextEdit();

            dtdeclaration = new DateEdit();
            // dtdeclaration is a plain DateEdit with a Validate handler and no PopupOpenedEvent.
            // Its handler can reject the value before it is accepted.
            dtdeclaration.Validate += dtdeclaration_Validate;

            txtDeclarationPlace = new TextEdit();

            #endregion Central KYC

            #region First Holder KYC

            // No tab item or layout container is created in this region. The first-holder KYC
            // editors are created directly, and several lookups carry PopupOpenedEvent,
            // SelectedIndexChanged and PopupClosed together, so one pick can run two of their own
            // handlers.
            leResiStatusFH = new AppControls.MyLookUpEdit();
            leResiStatusFH.PopupOpened += PopupOpenedEvent;
            leResiStatusFH.SelectedIndexChanged += leResiStatusFH_SelectedIndexChanged;
            leResiStatusFH.PopupClosed += leResiStatusFH_PopupClosed;

            leOccupationFH = new AppControls.MyLookUpEdit();
            leOccupationFH.PopupOpened += PopupOpenedEvent;
            leOccupationFH.SelectedIndexChanged += leOccupationFH_SelectedIndexChanged;
            leOccupationFH.PopupClosed += leOccupationFH_PopupClosed;

            cbcAccountTypeFH = new AppControls.MyComboBoxEdit();
            cbcAccountTypeFH.PopupOpened += PopupOpenedEvent;
            // The account type combo reacts only through SelectedIndexChanged besides the shared
            // popup handler.
            cbcAccountTypeFH.SelectedIndexChanged += cbcAccountTypeFH_SelectedIndexChanged;

            leDocSubmissionFH = new AppControls.MyLookUpEdit();
            leDocSubmissionFH.PopupOpened += PopupOpenedEvent;
            leDocSubmissionFH.PopupClosed += leDocSubmissionFH_PopupClosed;
            leDocSubmissionFH.SelectedIndexChanged += leDocSubmissionFH_SelectedIndexChanged;

            // The father/spouse and prefix combos for the first holder have both
            // SelectedIndexChanged and the shared PopupOpenedEvent.
            cbcFatherSpouseFH = new AppControls.MyComboBoxEdit();
            cbcFatherSpouseFH.SelectedIndexChanged += cbcFatherSpouseFH_SelectedIndexChanged;
            cbcFatherSpouseFH.PopupOpened += PopupOpenedEvent;

            cbcPreFixFH = new AppControls.MyComboBoxEdit();
            cbcPreFixFH.SelectedIndexChanged += cbcPreFixFH_SelectedIndexChanged;
            cbcPreFixFH.PopupOpened += PopupOpenedEvent;

            txtfathernameFH = new TextEdit();
            txtMothersMaidenNameFH = new TextEdit();
            txtpersonivpFH = new TextEdit();
            txtivppersondesigFH = new TextEdit();
            txtivporgnameFH = new TextEdit();
            // The IPV date and declaration date are AppControls.MyDateEdit instances with no
            // handlers.
            dtIPVDateFH = new AppControls.MyDateEdit();
            txtKycVerificationBranchFH = new TextEdit();
            txtKycVerificationEmpCodeFH = new TextEdit();
            dtdeclarationFH = new AppControls.MyDateEdit();
            txtDeclarationPlaceFH = new TextEdit();

            cbcCorAddressTypeFH = new AppControls.MyComboBoxEdit();
            cbcCorAddressTypeFH.PopupOpened += PopupOpenedEvent;
            // The correspondence and permanent address type combos react through
            // SelectedIndexChanged. The two address proof lookups that follow add PopupClosed as
            // well.
            cbcCorAddressTypeFH.SelectedIndexChanged += cbcCorAddressTypeFH_SelectedIndexChanged;

            cbcPerAddressTypeFH = new AppControls.MyComboBoxEdit();
            cbcPerAddressTypeFH.PopupOpened += PopupOpenedEvent;
            cbcPerAddressTypeFH.SelectedIndexChanged += cbcPerAddressTypeFH_SelectedIndexChanged;

            leCorrAddressProofFH = new AppControls.MyLookUpEdit();
            leCorrAddressProofFH.PopupOpened += PopupOpenedEvent;
            leCorrAddressProofFH.PopupClosed += leCorrAddressProofFH_PopupClosed;
            leCorrAddressProofFH.SelectedIndexChanged += leCorrAddressProofFH_SelectedIndexChanged;

            leAddressProofFH = new AppControls.MyLookUpEdit();
            leAddressProofFH.PopupOpened += PopupOpenedEvent;
            leAddressProofFH.PopupClosed += leAddressProofFH_PopupClosed;
            leAddressProofFH.SelectedIndexChanged += leAddressProofFH_SelectedIndexChanged;

            // The first-holder UID box has no handler.
            txtUidAadharFH = new TextEdit();

            #endregion First Holder KYC

            #region Second Holder KYC

            // The second-holder KYC editors mirror the first-holder set with SH names and SH
            // handlers. Here too no tab item or layout container is created.
            leResiStatusSH = new AppControls.MyLookUpEdit();
            leResiStatusSH.PopupOpened += PopupOpenedEvent;
            leResiStatusSH.PopupClosed += leResiStatusSH_PopupClosed;
            leResiStatusSH.SelectedIndexChanged += leResiStatusSH_SelectedIndexChanged;

            leOccupationSH = new AppControls.MyLookUpEdit();
            leOccupationSH.PopupOpened += PopupOpenedEvent;
            leOccupationSH.PopupClosed += leOccupationSH_PopupClosed;
            leOccupationSH.SelectedIndexChanged += leOccupationSH_SelectedIndexChanged;

            cbcAccountTypeSH = new AppControls.MyComboBoxEdit();
            cbcAccountTypeSH.PopupOpened += PopupOpenedEvent;
            cbcAccountTypeSH.SelectedIndexChanged += cbcAccountTypeSH_SelectedIndexChanged;

            leDocSubmissionSH = new AppControls.MyLookUpEdit();
            leDocSubmissionSH.PopupOpened += PopupOpenedEvent;
            leDocSubmissionSH.SelectedIndexChanged += leDocSubmissionSH_SelectedIndexChanged;
            leDocSubmissionSH.PopupClosed += leDocSubmissionSH_PopupClosed;

            // Unlike the first-holder versions, the second-holder father/spouse and prefix combos
            // get only SelectedIndexChanged and not PopupOpenedEvent.
            cbcFatherSpouseSH = new AppControls.MyComboBoxEdit();
            cbcFatherSpouseSH.SelectedIndexChanged += cbcFatherSpouseSH_SelectedIndexChanged;

            cbcPreFixSH = new AppControls.MyComboBoxEdit();
            cbcPreFixSH.SelectedIndexChanged += cbcPreFixSH_SelectedIndexChanged;

            txtfathernameSH = new TextEdit();
            txtMothersMaidenNameSH = new TextEdit();
            txtpersonivpSH = new TextEdit();
            txtivppersondesigSH = new TextEdit();
            txtivporgnameSH = new TextEdit();
            // As for the first holder, the second-holder IPV and declaration dates are MyDateEdit
            // instances with no handlers.
            dtIPVDateSH = new AppControls.MyDateEdit();
            txtKycVerificationBranchSH = new TextEdit();
            txtKycVerificationEmpCodeSH = new TextEdit();
            dtdeclarationSH = new AppControls.MyDateEdit();
            txtDeclarationPlaceSH = new TextEdit();

            // The permanent address type is created before the correspondence one here, the
            // reverse of the first-holder order. Both still get the same two kinds of handler.
            cbcPerAddressTypeSH = new AppControls.MyComboBoxEdit();
            cbcPerAddressTypeSH.PopupOpened += PopupOpenedEvent;
            cbcPerAddressTypeSH.SelectedIndexChanged += cbcPerAddressTypeSH_SelectedIndexChanged;

            cbcCorAddressTypeSH = new AppControls.MyComboBoxEdit();
            cbcCorAddressTypeSH.PopupOpened += PopupOpenedEvent;
            cbcCorAddressTypeSH.SelectedIndexChanged += cbcCorAddressTypeSH_SelectedIndexChanged;

            // The second-holder address proof lookups each carry PopupOpenedEvent, PopupClosed and
            // SelectedIndexChanged, matching the first-holder lookups.
            leCorrAddressProofSH = new AppControls.MyLookUpEdit();
            leCorrAddressProofSH.PopupOpened += PopupOpenedEvent;
            leCorrAddressProofSH.PopupClosed += leCorrAddressProofSH_PopupClosed;
            leCorrAddressProofSH.SelectedIndexChanged += leCorrAddressProofSH_SelectedIndexChanged;

            leAddressProofSH = new AppControls.MyLookUpEdit();
            leAddressProofSH.PopupOpened += PopupOpenedEvent;
            leAddressProofSH.PopupClosed += leAddressProofSH_PopupClosed;
            leAddressProofSH.SelectedIndexChanged += leAddressProofSH_SelectedIndexChanged;

            // The second-holder UID box has no handler.
            txtUidAadharSH = new TextEdit();

            #endregion Second Holder KYC
        }

        #endregion Layout
    }
}
