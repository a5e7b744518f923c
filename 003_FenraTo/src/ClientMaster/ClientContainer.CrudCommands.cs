/*
 * Runs the add, edit and delete commands of the client master form and the helpers they share.
 * Each command first asks ExcludeFirm and FenraTo.Helper.ClientAddEditChk whether the action is
 * blocked, and shows a message if it is. Add and edit then call InitAllPages before
 * NullDataContext, so that every tab page exists before its data contexts are replaced, and pass
 * CurrCRUDState to each page's AddClick. Edit asks _ClientProxy for the record asynchronously.
 * Delete serializes and compresses the current client and hands it to an Uploader whose error and
 * completion handlers deal with the result.
 */
using AppControls;
using TalteTra;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using DevExpress.Xpf.Core;
using System.ServiceModel;
using Serialization;
using DevExpress.Xpf.Controls;
using Model;


namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl
    {
        #region UI Callback
        /// <summary>
        /// Checks the back-office ID and first name on ClientInformationContext, collects one line
        /// per blank field, shows them in a single message and returns false; it returns true only
        /// when both fields have non-whitespace text.
        /// </summary>
        private bool Validate()
        {
            string ErrorMsg;
            Action action = null;
            ErrorMsg = string.Empty;

            // This is the first check, so the message is assigned rather than appended, because
            // ErrorMsg is still empty here.
            if (string.IsNullOrWhiteSpace(ClientInformationContext.Backofficeid))
            {
                ErrorMsg = "Backoffice ID Should Not be Empty." + Environment.NewLine;
            }
            if (string.IsNullOrWhiteSpace(ClientInformationContext.Firstname))
            {
                ErrorMsg = ErrorMsg + "First Name Should Not be Empty." + Environment.NewLine;
                // Only a blank first name moves the focus; the focus call is a delegate passed
                // with the Dispatcher to a BeginInvoke helper rather than run inline. A blank
                // back-office ID adds its message but leaves the focus where it is.
                MyExtendedMethods.BeginInvoke(Dispatcher, action ?? (action = delegate
                {
                    _ClientInformation.txtFirstName.Focus();
                }));
            }

            // Example: with both fields blank, ErrorMsg holds the back-office line and then the
            // first-name line, each ending in a newline, and that text is shown once before false
            // is returned.
            if (!string.IsNullOrWhiteSpace(ErrorMsg))
            {
                MyMessageHelper.ShowMessage(ErrorMsg, null);
                return false;
            }

            return true;
        }
        /// <summary>
        /// Deletes the selected client by uploading it as a compressed file. It takes one of three
        /// branches: the action is blocked for this firm, a client code is present, or there is no
        /// code and the form state is reset.
        /// </summary>
        private void DeleteClick()
        {
            if ((ExcludeFirm() == true) && (FenraTo.Helper.ClientAddEditChk()))
            {
                MessageHelper.Show("Record Deletion has been disabled at your End.", "Client Deletion");
            }
            else if (!string.IsNullOrWhiteSpace(txtClientCode.Text))
            {
                // Even with a client code typed, a null ClientInformationContext on the
                // information page means nothing is loaded, so the open CRUD transaction is
                // cancelled.
                if (_ClientInformation.ClientInformationContext == null)
                {
                    MessageHelper.Show("Record is not selected for Deletion.", "Client Deletion");
                    CRUD.CancelTransaction();
                }
                else
                {
                    Model.ClientInformationSC objClient = (_ClientInformation != null ? _ClientInformation.ClientInformationContext :
                       new Model.ClientInformationSC());

                    // The payload is a list holding one ListContainer whose ListItem is the
                    // serialized client; that list is compressed to bytes for the upload.
                    List<Model.ListContainer> _ClientData = new List<Model.ListContainer>();
                    _ClientData.Add(new Model.ListContainer() { ListItem = Serialization.Client.Serialize(objClient) });
                    byte[] ByteListData = DeCompressor.ExecuteCompressInByte<List<Model.ListContainer>>(_ClientData);

                    // A new GUID goes into the file name, so every delete request uploads under a
                    // distinct name.
                    lcFilename = "ClientMasterUpd_" + Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(lcFilename, ByteListData);
                    // Both handlers are attached before StartUpload, so the upload's outcome is
                    // reported to this control through them.
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
            else
            {
                // With no client code there is nothing to delete: the form returns to
                // FormStates.None, CurrCRUDState is cleared and the transaction is cancelled
                // before the message appears.
                CRUD.CurrFormState = FormStates.None;
                CurrCRUDState = string.Empty;
                CRUD.CancelTransaction();
                MessageHelper.Show("Tables does not contain any record for Deletion.");
                return;
            }
        }

        /// <summary>
        /// Puts the form into edit mode for the loaded client. It returns false only when no
        /// back-office ID is shown. A blocked edit returns true, just as a started one does.
        /// </summary>
        private bool EditClick()
        {
            // The header is set before any check, so it reads EDIT mode even when the edit is then
            // refused.
            lytgrpheading.Header = "Client Details - EDIT Mode";

            if ((ExcludeFirm() == true) && (FenraTo.Helper.ClientAddEditChk()))
            {
                MessageHelper.Show("Record Edit has been disabled at your End.", "Client Deletion");
                return true;
            }
            else if (string.IsNullOrWhiteSpace(_ClientInformation.txtBackofficid.Text))
            {
                MessageHelper.Show("Code not selected for Edit");
                CRUD.CurrFormState = FormStates.None;
                CurrCRUDState = string.Empty;
                CRUD.CancelTransaction();
                return false;
            }
            else
            {
                // base.IsLoading is raised only for these two license values, and this method
                // never lowers it again.
                if ((app.lcLicVal == "ACC-000001") || (app.lcLicVal == "MAG-000001"))
                {
                    base.IsLoading = true;
                }

                // InitAllPages must come first: NullDataContext assigns contexts on every tab page
                // and on the information page, so it needs those objects to exist.
                InitAllPages();
                NullDataContext();
                _CtrlPressed = false;        // to enhance security for add edit wih captcha
                ctxtclientname.Focus();
                EnableControls(true);
                MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, true);
                MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, false);
                UserAction.CrudState = CurrCRUDState.ToString();
                // The client and terminal selectors are locked only when they already hold a
                // value, which keeps an empty selector open to input.
                if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
                {
                    seClientBOID.IsReadOnly = true;
                }

                if (!string.IsNullOrWhiteSpace(seTerminalBOID.Text))
                    seTerminalBOID.IsReadOnly = true;

                MDIContainer.SelectedTabIndex = 0;
                CRUD.SetEnable(ButtonType.Preview, false);

                // The record is requested asynchronously by client code; the fields are filled in
                // the completion handler, not within this method. The handler is attached before
                // the call starts.
                _ClientProxy.getEditRecCompleted += new EventHandler<getEditRecCompletedEventArgs>(_ClientProxy_getEditRecCompleted);
                _ClientProxy.getEditRecAsync(0, txtClientCode.Text);
                // The back-office ID and branch code identify the record, so they stay read-only
                // during an edit; AddClick makes both editable again.
                _ClientInformation.txtBackofficid.IsReadOnly = true;
               _ClientInformation.leBranchCode.IsReadOnly = true;
                // When the first name is empty it is filled from the full name, so a later
                // Validate does not fail on a record that has a full name.
                if (string.IsNullOrEmpty(_ClientInformation.txtFirstName.Text))
                {
                    _ClientInformation.txtFirstName.Text = _ClientInformation.txtFullName.Text;
                }
                _CheckCancel._CancelFlag = false;
                FenraTo.ClientMaster.Clientcode.PanDetail = string.Empty;
                // Each tab page receives the current CRUD state as a string; the minor page also
                // gets the client context, and the two remissier/grouping calls get the branch
                // code text.
                _ClientInformation.AddClick(CurrCRUDState.ToString());
                _ClientInformation.ClientInformationContext.IsReadOnly = false;
                ClientInformationContext.IsReadOnly = false;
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
                _RemissierDetails1.AddClick(CurrCRUDState.ToString(), _ClientInformation.leBranchCode.Text);
                _ProductDetails.AddClick(CurrCRUDState.ToString());
                _ExtraDetails.AddClick(CurrCRUDState.ToString());
                _GroupingDetails.AddClick(CurrCRUDState.ToString(), _ClientInformation.leBranchCode.Text);
                return true;

            }
        }

        /// <summary>
        /// Gives every tab page fresh, empty model objects or lists, so no data from a previous
        /// record carries over into the next add or edit.
        /// </summary>
        private void NullDataContext()
        {
            _KRADetails1.KRADetails1Context = new Model.KraClientDetailsSC();
            _KRADetailsII.KRADetailsIIContext = new Model.KraClientDetailsIISC();
            _BankDetails.BankDetailContext = new List<Model.BankDetailsSC>();
            _BankDetails.DpDetailContext = new List<Model.DPDetailsSC>();
            _BankDetails.BankDpDetailContext = new Model.BankandDpOtherDetailsSC();
            _InstParameter.InstitutionParameterContext = new Model.InstitutionalParameterSC();
            _InstParameter.ContractParameterContext = new List<Model.ContractParameterSC>();
            _MinorDetails.MinorNomineeContext = new Model.MinorandNomineeDetailsSC();
            _MinorDetails.MinorGuardianContext = new Model.MinorGuardianDetailsSC();
            _MinorDetails.SecondNominee = new Model.SecondndNomineeDetailsSC();
            _MinorDetails.SecondGurd = new Model.SecondGuardiandetail();
            _MinorDetails.ThirdNominee = new Model.ThirdNomineeDetailsSC();
            _MinorDetails.Thirdgurd = new Model.ThirdGuardiandetails();
            _BrokerageI.JobbingDetailContext = new List<Model.JobbingBrokSC>();
            _BrokerageI.DeliveryDetailContext = new List<Model.DeliveryBrokSC>();
            _BrokerageII.TurnoverDetailContext = new List<Model.TurnoverBrokSC>();
            _BrokerageII.CarryfwdDetailContext = new List<Model.CarryForwardBrokSC>();
            _BrokerageIII.ExtraLeviesContext = new List<Model.ExtraLeviesChargesSC>();
            _BrokerageIII.ExtraChargesContext = new Model.ExtraChargesSC();
            _SmsUserDefine.SmsDetailsContext = new List<Model.SmsDetailsSC>();
            _SmsUserDefine.UserDefineDetailContext = new Model.UserdefinedDetailsSC();
            _OtherDetails.OtherIncomeDetailContext = new List<Model.OtherIncomeDetailsSC>();
            _OtherDetails.OtherDetailContext = new Model.OtherDetailsSC();
            // The risk-profile combo's items are cleared rather than replaced here.
            _OtherDetails.cbcRiskProfile.ItemsSource = null;
            _BillDetails.BillDetailsContext = new Model.BillDetailsSC();
            // The bill authorization date defaults to today only when CurrCRUDState is "Inserted";
            // in any other state it stays at the new model's default.
            if (CurrCRUDState == "Inserted")
                _BillDetails.BillDetailsContext.Dauthorizationdate = System.DateTime.Today;
            _RemissierDetails.RemissierDetailContext = new List<Model.RemissierDetailSC>();
            _RemissierDetails.RemissierExchDetailContext = new List<Model.RemissierExchDetailSC>();
            _RemissierDetails1.RemissierDetail1Context = new Model.RemissierDetail1SC();
            _ProductDetails.SegmentDetailContext = new List<Model.SegmentActivationDetailsSC>();
            _ProductDetails.ProductDetailContext = new List<Model.ProductActivationDetailsSC>();
            _ExtraDetails.ExtraDetailContext = new Model.ExtraDetailsSC();
            _ExtraDetails.EnableWapServiceContext = new Model.WapServiceDetailsSC();
            _ExtraDetails.EnableClientAcessContext = new Model.ClientAccessPasswordSC();
            _GroupingDetails.GroupDetailContext = new List<Model.getReferenceMasterSC>();
            _GroupingDetails.GroupDetailDataContext = new Model.getGroupMasterSC();
            _JointHolders.SecondHolderContext = new Model.SejointHolderDetailsSC();
            _JointHolders.ThirdHolderContext = new Model.ThirdJointHolderDetailsSC();
            _FatcaDetails.FatcaDetailsContext = new Model.FatcaDetailsSC();
            _FatcaDetails1.FatcaDetailsIContext = new Model.FatcaDetailsISC();
            _ShFatcaDetails.SHFatcaDetailsContext = new Model.SecondHolderFatcaDetailsSC();
            _ThFatcaDetails.THFatcaDetailsContext = new Model.ThirdHolderFatcaDetailsSC();
            _NonIndFatcaDetails.NonIndFatcaDetailsContext = new Model.NonIndFatcaDetailsSC();
        }

        /// <summary>
        /// Creates only the tab pages and models that are still null, so pages made earlier, for
        /// example by GenerateTab, keep their instances.
        /// </summary>
        private void InitAllPages()
        {

            if (_KRADetails1 == null) _KRADetails1 = new KRADetailsI();
            if (_KRADetailsII == null) _KRADetailsII = new KRADetailsII();
            // BankDetails and MinorDetails are built here with a null client context; GenerateTab
            // passes ClientInformationContext to them instead.
            if (_BankDetails == null) _BankDetails = new BankDetails(null);
            if (_InstParameter == null) _InstParameter = new InstitutionalParameter();
            if (_MinorDetails == null) _MinorDetails = new MinorDetails(null);
            if (_BrokerageI == null) _BrokerageI = new BrokerageI();
            if (_BrokerageII == null) _BrokerageII = new BrokerageII();
            if (_BrokerageIII == null) _BrokerageIII = new BrokerageIII();
            if (_SmsUserDefine == null) _SmsUserDefine = new SMSandDirectors();
            if (_OtherDetails == null) _OtherDetails = new OtherDetails();
            if (_BillDetails == null) _BillDetails = new BillingDetails();
            if (_RemissierDetails == null) _RemissierDetails = new RemissierDetails();
            if (_RemissierDetails1 == null) _RemissierDetails1 = new RemisserDetails1();
            if (_ProductDetails == null) _ProductDetails = new ProductSegment();
            if (_ExtraDetails == null) _ExtraDetails = new ExtraDetails();
            if (_GroupingDetails == null) _GroupingDetails = new GroupingDetails();
            if (_JointHolders == null) _JointHolders = new JointHolders();
            if (_FatcaDetails == null) _FatcaDetails = new FatcaDetails();
            if (_FatcaDetails1 == null) _FatcaDetails1 = new FatcaDetails1();
            if (_ShFatcaDetails == null) _ShFatcaDetails = new SecondHolderFatcaDetails();
            if (_ThFatcaDetails == null) _ThFatcaDetails = new ThirdHolderFatcaDetails();
            if (_NonIndFatcaDetails == null) _NonIndFatcaDetails = new NonIndFatcaDetails();
            if (_CentralKycDetails == null) _CentralKycDetails = new CentralKycDetails();
            
            if (_ThirdGuarddet == null) _ThirdGuarddet = new Model.ThirdGuardiandetails();
            if (_Thirdnominee == null) _Thirdnominee = new Model.ThirdNomineeDetailsSC();
            if (_SecondGuarddet == null) _SecondGuarddet = new Model.SecondGuardiandetail();
            if (_SecondNominee == null) _SecondNominee = new Model.SecondndNomineeDetailsSC();

            // The heading model is replaced only when the information page is created here, and
            // both happen together in this branch.
            if (_ClientInformation == null)
            {
                _HeadingDetails = new Model.ClientInformationHeadingSC();
                CreateClientInformation();

            }

            // The error-message helper is given this container and is created at most once.
            if (_ClErrorMessage == null)
            {
                _ClErrorMessage = new ClErrorMessage(this);
            }
        }
        /// <summary>
        /// Returns false only when Firmnumber matches one of the strings listed in the first group
        /// of comparisons; any other value, including the three named after the group, gives true.
        /// A true result, together with ClientAddEditChk, blocks add, edit and delete.
        /// </summary>
        private bool ExcludeFirm()
        {
            return ((CurrentCompany.Firmnumber != "ACE-000001") && (CurrentCompany.Firmnumber != "ABCD-00001") && (CurrentCompany.Firmnumber != "ABCC-00001") &&
                       (CurrentCompany.Firmnumber != "PCSM-00007") && (CurrentCompany.Firmnumber != "SSI-000001") && (CurrentCompany.Firmnumber != "LKP-000003") &&
                        (CurrentCompany.Firmnumber != "ICC-000001") && (CurrentCompany.Firmnumber != "LMF-000001") && (CurrentCompany.Firmnumber != "MKMS-00001") &&
                        (CurrentCompany.Firmnumber != "LKPW-00001") && (CurrentCompany.Firmnumber != "MKK-000001") &&
                        (CurrentCompany.Firmnumber != "MKC-000001") &&
                        (CurrentCompany.Firmnumber != "PCSM - 00007") && (CurrentCompany.Firmnumber != "JCS-000001") && (CurrentCompany.Firmnumber != "JCS-000002") && 
                        (CurrentCompany.Firmnumber != "VCK-000001") && (CurrentCompany.Firmnumber != "VCK-000002") && (CurrentCompany.Firmnumber != "SSS-000001") && 
                        (CurrentCompany.Firmnumber != "AABB-00001") && (CurrentCompany.Firmnumber != "ASK-000004")) || (CurrentCompany.Firmnumber == "GEPL-00001") || 
                        (CurrentCompany.Firmnumber == "ACPL-00001") || (CurrentCompany.Firmnumber == "GEPLFIN-01");
        }
        /// <summary>
        /// Prepares the form for a new client: it resets the pages, clears the header fields and
        /// makes the identifying fields editable and required. This is the reverse of the read-only
        /// setup in EditClick.
        /// </summary>
        private void AddClick()
        {
            lytgrpheading.Header = "Client Details - ADD Mode";

            // A blocked add shows its message and leaves the header at ADD mode, and no page is
            // reset.
            if ((ExcludeFirm() == true) && (FenraTo.Helper.ClientAddEditChk()))
            {
                MessageHelper.Show("Record Add has been disabled at your End.", "Client Deletion");
            }
            else
            {
                InitAllPages();
                NullDataContext();
                // Both the information page's context and the container's ClientInformationContext
                // are replaced, so the page and the container begin with separate new objects.
                _ClientInformation.ClientInformationContext = new Model.ClientInformationSC();
                // The chained assignment sets every listed header field to string.Empty in one
                // statement.
                seClientBOID.Text = txtClientCode.Text = seTerminalBOID.Text = txtFullName.Text = txtTerminalid.Text = txtBranchCode.Text = ctxtpancardno.Text = string.Empty;
                // EnableControls(true) below also disables seClientBOID; seDummyClient is enabled
                // explicitly and EnableControls does not touch it.
                seClientBOID.IsEnabled = false;
                seDummyClient.IsEnabled = true;
                _CtrlPressed = false;        // to enhance security for add edit wih captcha
                EnableControls(true);
                MDIContainer.SelectedTabIndex = 0;
                UserAction.CrudState = CurrCRUDState.ToString();
                ClientInformationContext = new Model.ClientInformationSC();
                MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, true);
                ClientInformationContext.IsReadOnly = false;
                _ClientInformation.AddClick(CurrCRUDState.ToString());
                _CheckCancel._CancelFlag = false;
                Clientcode.PanDetail = string.Empty;

                // Unlike edit, a new client needs its back-office ID and branch code entered, so
                // both are unlocked and the first name is made required.
                _ClientInformation.txtBackofficid.IsReadOnly = false;
               _ClientInformation.leBranchCode.IsReadOnly = false;
                MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, true);
            }
        }
        /// <summary>
        /// Builds every tab page anew, replacing any existing instances, and registers each with
        /// GenerateForm under its FormName, then selects the first tab.
        /// </summary>
        private void GenerateTab()
        {
            try
            {
                _KRADetails1 = new KRADetailsI();
                _KRADetailsII = new KRADetailsII();
                // These two pages take the current ClientInformationContext at construction, so it
                // should be set before this runs.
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

                // Pages are registered in this order; if a GenerateForm call throws, the pages
                // already registered stay in place.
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
                // Any exception from building or registering the pages is shown as a message
                // instead of propagating to the caller.
                MessageHelper.Show(ex.Message);
            }

        }

        /// <summary>
        /// Sets the header lookup fields to read-only when IsTrue is true, and gives the two
        /// selectors the opposite enabled state.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            seClientBOID.IsReadOnly = IsTrue;
            // Example: EnableControls(true) makes seClientBOID read-only and disabled;
            // EnableControls(false) makes it editable and enabled.
            seClientBOID.IsEnabled = (IsTrue == false ? true : false);
            seTerminalBOID.IsReadOnly = IsTrue;
            seTerminalBOID.IsEnabled = (IsTrue == false ? true : false);
            ctxtpancardno.IsReadOnly = IsTrue;
            // The branch, family and sub-group lookups and their name boxes only change read-only
            // state; their enabled state is left as it is.
            cbcBranchCode.IsReadOnly = IsTrue;
            txtBranchName.IsReadOnly = IsTrue;
            cbcFamily.IsReadOnly = IsTrue;
            txtFamilyName.IsReadOnly = IsTrue;
            cbcSubGroup.IsReadOnly = IsTrue;
            txtSubGroupName.IsReadOnly = IsTrue;

        }
        #endregion UI Call Back
    }
}
