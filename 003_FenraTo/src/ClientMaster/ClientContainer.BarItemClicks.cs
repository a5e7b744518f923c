/*
 * Partial of the client master container that reacts to bar-item clicks by opening detail
 * sub-forms and to the client, terminal and dummy-client editors by loading a client. Most
 * sub-forms are created on the first click, kept in a field and reused; each is shown through
 * GenerateForm and then prepared according to the string CurrCRUDState: "Inserted" puts it in add
 * mode, "Updated" reloads it by back-office id, and any other value loads it from the client code
 * box when that box is not empty. The billing form's SetupAccountForm event opens a setup-accounts
 * window, prefilled from the client information and bank detail forms. The editor handlers start
 * lookups either through GetCurrRecord or through asynchronous service calls whose completion
 * handlers finish the work.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using TalteTra;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.Master.BrokerageMaster;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region BarItemClickExecution

        /// <summary>
        /// Unlike the other handlers, a new Derivatives form is built on every click and no CRUD
        /// state is applied to it.
        /// </summary>
        private void bbDerivatives_ItemClick(object sender, ItemClickEventArgs e)
        {
            GenerateForm(FenraTo.ClientMaster.FormName.Derivatives, new Derivatives());

        }
        /// <summary>
        /// The minor-details form is built once with the ClientInformationContext current at that
        /// moment; later clicks reuse that instance rather than building it again with a newer
        /// context.
        /// </summary>
        private void bbNominee_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_MinorDetails == null)
                _MinorDetails = new MinorDetails(ClientInformationContext);


            GenerateForm(FenraTo.ClientMaster.FormName.NomineeDetails, _MinorDetails);

            // Any state other than the two literal strings, including an empty string, falls to
            // the else branch below.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // Insert passes the context again to AddClick. Update reloads only when
                // GenerateNewForm is true, using the typed client code or, if the box is empty,
                // the context's Backofficeid.
                if (CurrCRUDState == "Inserted")
                    _MinorDetails.AddClick(CurrCRUDState.ToString(), ClientInformationContext);
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _MinorDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // Outside insert and update, an empty client box gives an empty id, so getRecord
                // is skipped and the cached form is not reloaded.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _MinorDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// The billing form is cached like the others, but whether an update reloads it depends on
        /// the cash margin code it held before this click.
        /// </summary>
        private void bbBillingDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_BillDetails == null)
                _BillDetails = new BillingDetails();
            string cashmarginValue = string.Empty;
            // Read before GenerateForm and the state branches. With the state "Updated" and this
            // value empty (for example, a newly built form), AddClick runs instead of getRecord.
            cashmarginValue = _BillDetails.txtCashMargin.Text;
            GenerateForm(FenraTo.ClientMaster.FormName.BillingDetails, _BillDetails);
            // Detaching before attaching keeps exactly one subscription on the reused form.
            // Without the -=, every click would add a handler, and one SetupAccountForm event
            // would open the setup window once per earlier click.
            _BillDetails.SetupAccountForm -= new EventHandler(_BillDetails_SetupAccountForm);
            _BillDetails.SetupAccountForm += new EventHandler(_BillDetails_SetupAccountForm);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // Insert, or an update with no margin code yet, both put the form in add mode,
                // passing the current state string.
                if (CurrCRUDState == "Inserted" || string.IsNullOrEmpty(cashmarginValue))
                {
                    _BillDetails.AddClick(CurrCRUDState.ToString());
                }
                else if (CurrCRUDState == "Updated")
                {
                    // The record key is the typed client code, or Backofficeid from the context
                    // when the box is empty.
                    _BillDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
                }
            }
            else
            {
                // In view mode, an empty client box means no getRecord call, so the form keeps its
                // earlier content.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _BillDetails.getRecord(0, id);
                }
            }
        }

        /// <summary>
        /// Opens the setup-accounts window for the client's margin account. It builds the bank list
        /// from the bank-details form, then chooses ADD or EDIT mode from the CRUD state and the
        /// billing form's cash margin code. Any non-empty state other than "Inserted" or "Updated"
        /// opens nothing.
        /// </summary>
        private void _BillDetails_SetupAccountForm(object sender, EventArgs e)
        {
            string marginCodeValue = string.Empty;
            marginCodeValue = string.IsNullOrEmpty(_BillDetails.txtCashMargin.Text) ? _ClientInformation.txtBackofficid.Text + "M" : _BillDetails.txtCashMargin.Text;
            Model.GetSetupAccountsMaster SetupAccountsContext = new Model.GetSetupAccountsMaster();
            // When the bank form was never opened, an empty list is used, so the Count checks
            // below see zero and every bank field becomes "".
            var BankDetailsValue = _BankDetails != null ? _BankDetails.BankDetailContext : new List<Model.BankDetailsSC>();
            var BankDetailList = new List<Model.GetSetupAccountsDetails>();
            if (BankDetailsValue.Count > 0)
            {
                // Each bank row becomes a setup-accounts detail marked ADDDEL "Y". The list goes
                // to the SetupAccounts constructor in both the ADD and EDIT paths.
                BankDetailList.AddRange(BankDetailsValue.Select(obj1 => new Model.GetSetupAccountsDetails
                {
                    BANKCODE = obj1.BankCode,
                    BankName = obj1.BankName,
                    BANKACCOUNTNUMBER = obj1.Cbankactno,
                    BANKACCOUNTTYPE = obj1.Nbankacttype,
                    BANKBRANCHCODE = obj1.Cbranchcode,
                    IFSCCODE = obj1.Cifsccode,
                    MICRBANKCODE = obj1.Cbankmicrcode,
                    POWEROFATTORNEY = obj1.Cpoagiven,
                    ADDDEL = "Y"
                }));
            }

            FenraTo.Master.SetupAccounts testcode;
            //for saving the margincode and Calling the setup account window

            if (CurrCRUDState == "Inserted")
            {
                // In insert mode the window is opened in ADD mode keyed by the bare back-office
                // id, and is then prefilled.
                marginCodeValue = _ClientInformation.txtBackofficid.Text;
                testcode = new Master.SetupAccounts("ADD", marginCodeValue, BankDetailList, null);
                GenerateForm(FenraTo.ClientMaster.FormName.SetupAccount, testcode);
                SetupAccountsContext = new Model.GetSetupAccountsMaster
                {
                    OOWNCODE = _ClientInformation.txtBackofficid.Text + "M",
                    FIBSACCT = _ClientInformation.txtFullName.Text + "-MARGIN",
                    ADDRESS1 = _ClientInformation.ctxtadd1per.Text,
                    ADDRESS2 = _ClientInformation.ctxtadd2per.Text,
                    ADDRESS3 = _ClientInformation.ctxtadd3per.Text,
                    PINCODE = Convert.ToDouble(_ClientInformation.npincodeper.Text),
                    CITY = _ClientInformation.cbcPerCity.Text,
                    COUNTRY = _ClientInformation.cbcCountry.Text,
                    STATE = _ClientInformation.cbcState.Text,
                    PREFIX = _ClientInformation.cbcPrefix.Text,
                    MOBILE = _ClientInformation.nmobileper.Text,
                    EMAIL = _ClientInformation.txtEmailAddress.Text,
                    TEL1 = _ClientInformation.ntel1per.Text,
                    TEL2 = _ClientInformation.ntel2per.Text,
                    CGSTNO = _ClientInformation.ctxtGstNumber.Text,
                    CHEQUEPRINTNAME = _BankDetails == null ? "" : _BankDetails.BankDpDetailContext.cchequprintname,
                    PANGIR = _ClientInformation.txtPanCard.Text,
                    FAX = _ClientInformation.nfaxnoper.Text,
                    PAGER = _ClientInformation.nPagerNo.Text,
                    BANKACCOUNTNUMBER = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbankactno,
                    BANKCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].BankCode,
                    BankName = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].BankName,
                    BANKACCOUNTTYPE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Nbankacttype,
                    BANKBRANCHCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbranchcode,
                    MICRBANKCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbankmicrcode,
                    IFSCCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cifsccode,
                    POWEROFATTORNEY = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cpoagiven,
                    DEFAULTMODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cdefaultmode
                };
                // Both assignments come after GenerateForm, so the account code stays editable and
                // this prefilled context replaces whatever the window bound while it was built.
                testcode.ctxtAccountsCode.IsReadOnly = false;
                testcode.LayoutRoot.DataContext = SetupAccountsContext;


            }//for updating the margincode and Calling the setup account window
            else if (CurrCRUDState == "Updated")
            {
                // Same prefill as the insert path, except that TEL1 and TEL2 fall back to ntel1
                // and ntel2 when the permanent-address phone fields are empty.
                SetupAccountsContext = new Model.GetSetupAccountsMaster
                {
                    OOWNCODE = _ClientInformation.txtBackofficid.Text + "M",
                    FIBSACCT = _ClientInformation.txtFullName.Text + "-MARGIN",
                    ADDRESS1 = _ClientInformation.ctxtadd1per.Text,
                    ADDRESS2 = _ClientInformation.ctxtadd2per.Text,
                    ADDRESS3 = _ClientInformation.ctxtadd3per.Text,
                    PINCODE = Convert.ToDouble(_ClientInformation.npincodeper.Text),
                    CITY = _ClientInformation.cbcPerCity.Text,
                    COUNTRY = _ClientInformation.cbcCountry.Text,
                    STATE = _ClientInformation.cbcState.Text,
                    PREFIX = _ClientInformation.cbcPrefix.Text,
                    MOBILE = _ClientInformation.nmobileper.Text,
                    EMAIL = _ClientInformation.txtEmailAddress.Text,
                    TEL1 = string.IsNullOrEmpty(_ClientInformation.ntel1per.Text) ? _ClientInformation.ntel1.Text : _ClientInformation.ntel1per.Text,
                    TEL2 = string.IsNullOrEmpty(_ClientInformation.ntel2per.Text) ? _ClientInformation.ntel2.Text : _ClientInformation.ntel2per.Text,
                    CGSTNO = _ClientInformation.ctxtGstNumber.Text,
                    CHEQUEPRINTNAME = _BankDetails == null ? "" : _BankDetails.BankDpDetailContext.cchequprintname,
                    PANGIR = _ClientInformation.txtPanCard.Text,
                    FAX = _ClientInformation.nfaxnoper.Text,
                    PAGER = _ClientInformation.nPagerNo.Text,
                    BANKACCOUNTNUMBER = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbankactno,
                    BANKCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].BankCode,
                    BankName = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].BankName,
                    BANKACCOUNTTYPE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Nbankacttype,
                    BANKBRANCHCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbranchcode,
                    MICRBANKCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cbankmicrcode,
                    IFSCCODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cifsccode,
                    POWEROFATTORNEY = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cpoagiven,
                    DEFAULTMODE = BankDetailsValue == null || BankDetailsValue.Count == 0 ? "" : BankDetailsValue[0].Cdefaultmode
                };

                // The billing form's margin code decides the mode. Empty means no margin account
                // exists yet, so it is added like an insert. Otherwise the existing account is
                // edited.
                marginCodeValue = _BillDetails.txtCashMargin.Text;

                if (string.IsNullOrEmpty(marginCodeValue))
                {
                    marginCodeValue = _ClientInformation.txtBackofficid.Text;
                    // ADD path: the context built above is applied only here, after the window is
                    // shown.
                    testcode = new Master.SetupAccounts("ADD", marginCodeValue, BankDetailList, null);
                    GenerateForm(FenraTo.ClientMaster.FormName.SetupAccount, testcode);
                    testcode.ctxtAccountsCode.IsReadOnly = false;
                    testcode.LayoutRoot.DataContext = SetupAccountsContext;
                }
                else
                {
                    // EDIT path: the prefilled context is not used; the window loads the stored
                    // account by margin code after it is shown.
                    testcode = new Master.SetupAccounts("EDIT", marginCodeValue, BankDetailList, null);
                    GenerateForm(FenraTo.ClientMaster.FormName.SetupAccount, testcode);
                    testcode.FetchingRecord(0, true, marginCodeValue, false);
                }
            }//for fetching the setup account details based on margincode
            else if (string.IsNullOrWhiteSpace(CurrCRUDState.ToString()))
            {
                marginCodeValue = _BillDetails.txtCashMargin.Text;
                testcode = new Master.SetupAccounts(null, null, null, null);
                testcode.FetchingRecord(0, true, marginCodeValue, false);
                GenerateForm(FenraTo.ClientMaster.FormName.SetupAccount, testcode);
            }
        }

        /// <summary>
        /// Opens the cached remisier form and attaches its exchange zoom handler, then loads the
        /// form according to the CRUD state like the other detail forms.
        /// </summary>
        private void bbRemissiserDetails1_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_RemissierDetails == null)
                _RemissierDetails = new RemissierDetails();
            _RemissierDetails.RemiExchZoom += (s1, e1) =>
            {
                string Zoomstring = string.Empty;
                // The zoom text is the focused row's display text for whichever of the three
                // business columns is current. Any other column leaves it empty, and both
                // brokerage forms still open with "".
                if (_RemissierDetails.grdRemiexch.CurrentColumn.FieldName == "Ccashsegmentbusiness")
                    Zoomstring = _RemissierDetails.grdRemiexch.GetFocusedRowCellDisplayText("Ccashsegmentbusiness").ToString();
                else if (_RemissierDetails.grdRemiexch.CurrentColumn.FieldName == "Futuresbusiness")
                    Zoomstring = _RemissierDetails.grdRemiexch.GetFocusedRowCellDisplayText("Futuresbusiness").ToString();
                else if (_RemissierDetails.grdRemiexch.CurrentColumn.FieldName == "Optionbusiness")
                    Zoomstring = _RemissierDetails.grdRemiexch.GetFocusedRowCellDisplayText("Optionbusiness").ToString();
                // Each zoom opens a normal-brokerage form and then a delivery-brokerage form, both
                // under the RemiExchZoom form name, each built from the same text.
                NormalBrokerage _RemissierDetailsZoomUC = new NormalBrokerage(Zoomstring);
                GenerateForm(FenraTo.ClientMaster.FormName.RemiExchZoom, _RemissierDetailsZoomUC);

                DeliveryBrokerage _RemissierDetailsZoomUC1 = new DeliveryBrokerage(Zoomstring);
                GenerateForm(FenraTo.ClientMaster.FormName.RemiExchZoom, _RemissierDetailsZoomUC1);
            };
            GenerateForm(FenraTo.ClientMaster.FormName.RemissierDetails, _RemissierDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // Insert calls AddClick. Update reloads by client code, falling back to
                // Backofficeid.
                if (CurrCRUDState == "Inserted")
                    _RemissierDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _RemissierDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // View mode reloads only when the client box holds a code.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _RemissierDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Second remisier form: its zoom event supplies the text through the sender's ToString,
        /// and only a normal-brokerage form is opened.
        /// </summary>
        private void bbRemissiserDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_RemissierDetails1 == null)
                _RemissierDetails1 = new RemisserDetails1();
            _RemissierDetails1.RemiExchZoom1 += (s1, e1) =>
            {
                string Zoomstring = s1.ToString();
                NormalBrokerage _RemissierDetailsZoomUC = new NormalBrokerage(Zoomstring);
                GenerateForm(FenraTo.ClientMaster.FormName.RemiExchZoom1, _RemissierDetailsZoomUC);
            };
            GenerateForm(FenraTo.ClientMaster.FormName.RemissierDetails1, _RemissierDetails1);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // Unlike the other forms, insert mode also passes the context's Branchcode to
                // AddClick.
                if (CurrCRUDState == "Inserted")
                    _RemissierDetails1.AddClick(CurrCRUDState.ToString(), ClientInformationContext.Branchcode);
                else if (CurrCRUDState == "Updated")
                    _RemissierDetails1.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // In view mode an empty client code leaves the form as it was.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _RemissierDetails1.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Extra details follow the shared pattern: build once, show, then add, reload by code or
        /// Backofficeid, or reload by the typed code.
        /// </summary>
        private void bbExtraDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_ExtraDetails == null)
                _ExtraDetails = new ExtraDetails();
            GenerateForm(FenraTo.ClientMaster.FormName.ExtraDetails, _ExtraDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _ExtraDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _ExtraDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // Reload happens only when the client box is not empty.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _ExtraDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Segment/product form, same pattern, shown under the SegmentProduct form name.
        /// </summary>
        private void bbSegmentDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_ProductDetails == null)
                _ProductDetails = new ProductSegment();
            GenerateForm(FenraTo.ClientMaster.FormName.SegmentProduct, _ProductDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _ProductDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _ProductDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _ProductDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Joint holder form, same pattern as the other cached detail forms.
        /// </summary>
        private void bbJointHolder_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_JointHolders == null)
                _JointHolders = new JointHolders();
            GenerateForm(FenraTo.ClientMaster.FormName.JointHolder, _JointHolders);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _JointHolders.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _JointHolders.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _JointHolders.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// FATCA form, same pattern.
        /// </summary>
        private void bbFATCA_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_FatcaDetails == null)
                _FatcaDetails = new FatcaDetails();
            GenerateForm(FenraTo.ClientMaster.FormName.FATCA, _FatcaDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _FatcaDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _FatcaDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _FatcaDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Second FATCA form, cached in its own field and shown under FATCA1.
        /// </summary>
        private void bbFATCAI_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_FatcaDetails1 == null)
                _FatcaDetails1 = new FatcaDetails1();
            GenerateForm(FenraTo.ClientMaster.FormName.FATCA1, _FatcaDetails1);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _FatcaDetails1.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _FatcaDetails1.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _FatcaDetails1.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Second-holder FATCA form, same pattern.
        /// </summary>
        private void bbShFatcaDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_ShFatcaDetails == null)
                _ShFatcaDetails = new SecondHolderFatcaDetails();
            GenerateForm(FenraTo.ClientMaster.FormName.SHFATCA, _ShFatcaDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _ShFatcaDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _ShFatcaDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _ShFatcaDetails.getRecord(0, id);
                }
            }
        }
        /// <summary>
        /// Third-holder FATCA form, same pattern.
        /// </summary>
        private void bbThFatcaDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_ThFatcaDetails == null)
                _ThFatcaDetails = new ThirdHolderFatcaDetails();
            GenerateForm(FenraTo.ClientMaster.FormName.THFATCA, _ThFatcaDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _ThFatcaDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _ThFatcaDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                {
                    _ThFatcaDetails.getRecord(0, id);
                }
            }
        }

        /// <summary>
        /// Non-individual FATCA form, same pattern; the view-mode reload here has no braces.
        /// </summary>
        private void bbNonIndFatcaDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_NonIndFatcaDetails == null)
                _NonIndFatcaDetails = new NonIndFatcaDetails();
            GenerateForm(FenraTo.ClientMaster.FormName.NonIndFatca, _NonIndFatcaDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _NonIndFatcaDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _NonIndFatcaDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // An empty code skips the reload.
                string id = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(id))
                    _NonIndFatcaDetails.getRecord(0, id);
            }
        }
        #endregion
        #region CRUD
        public void IntializeCRUD()
        {

        }
        #endregion
        private void seClientBOID_GotFocus(object sender, RoutedEventArgs e)
        {

        }
        /// <summary>
        /// Acts only on a lost-focus validation with a non-blank dummy code, and not while
        /// FiredFrom is "DummySetting". Confirmation is asked first, and declining does nothing.
        /// </summary>
        private void seDummyClient_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(seDummyClient.Text) && FiredFrom != "DummySetting")
            {
                ErrorWindow.Result result = MessageHelper.Show("Would you like to apply the Dummy Client setting", "Dummy Setting", MsgBoxBtnType.YesNo);

                if (result == ErrorWindow.Result.Yes)
                {
                    // Sets the loading flag, then creates a fresh proxy, so this call's completion
                    // handler is the only one on it. The dummy code is sent with mode "Dummy", and
                    // ClientMasterInfoCompleted applies the result.
                    IsLoading = true;

                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.ClientMasterInfoCompleted += new EventHandler<ClientMasterInfoCompletedEventArgs>(_ClientProxy_ClientMasterInfoCompleted);
                    _ClientProxy.ClientMasterInfoAsync(null, seDummyClient.Text, "", "Dummy");
                }
            }
        }
        /// <summary>
        /// Loads the client, then returns to the first tab and resets both the form state and
        /// CurrCRUDState to empty. Bar clicks after this take the view-mode branch and reload by
        /// the typed code.
        /// </summary>
        private void getClDetails(string ClientCode)
        {
            GetCurrRecord(null, ClientCode);
            MDIContainer.SelectedTabIndex = 0;
            CRUD.CurrFormState = AppControls.FormStates.None;
            CurrCRUDState = string.Empty;
            CRUD.CancelTransaction(); //Editor Close
        }
        /// <summary>
        /// Reloads only when the editor lost focus with a non-empty code that differs from
        /// _OldClientCode. Otherwise _CtrlPressed is set to true.
        /// </summary>
        private void seClientBOID_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(seClientBOID.Text) && _OldClientCode != seClientBOID.Text)
            {
                _CtrlPressed = false;
                IsLoading = true;
                MDIContainer.SelectedTabIndex = 0;
                // The terminal code and PAN box are cleared before loading, so values from another
                // client do not remain beside the new code.
                seTerminalBOID.Text = string.Empty;
                ctxtpancardno.Text = string.Empty;
                getClDetails(seClientBOID.Text.ToString());
            }
            else { _CtrlPressed = true; }
        }

        /// <summary>
        /// Pressing Enter loads the typed code directly. Unlike the lost-focus path, it does not
        /// compare with _OldClientCode or clear the terminal and PAN boxes, and it runs
        /// CRUD.CancelFunc after GetCurrRecord.
        /// </summary>
        private void seClientBOID_KeyDown(object sender, KeyEventArgs e)
        {

            var ClientCode = seClientBOID.Text;
            if (e.Key == Key.Return)
            {
                if (!string.IsNullOrWhiteSpace(ClientCode))
                {
                    _CtrlPressed = false;
                    IsLoading = true;
                    MDIContainer.SelectedTabIndex = 0;
                    GetCurrRecord(null, ClientCode);
                    CRUD.CancelFunc.Invoke();
                }
            }

        }
        /// <summary>
        /// A non-blank terminal code on lost focus clears the client code box and resolves the
        /// client asynchronously through a fresh proxy. getClientCodeTermcodeCompleted handles the
        /// reply. Any other case sets _CtrlPressed to true.
        /// </summary>
        private void seTerminalBOID_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            var SettermsCode = seTerminalBOID.Text;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(SettermsCode))
            {
                seClientBOID.Text = string.Empty;
                _CtrlPressed = false;
                IsLoading = true;
                _ClientProxy = ServiceFactory.CreateMasterClient();
                _ClientProxy.getClientCodeTermcodeCompleted += new EventHandler<getClientCodeTermcodeCompletedEventArgs>(_ClientProxy_getClientCodeTermcodeCompleted);
                _ClientProxy.getClientCodeTermcodeAsync(SettermsCode, null);
            }
            else { _CtrlPressed = true; }
        }
    }
}
