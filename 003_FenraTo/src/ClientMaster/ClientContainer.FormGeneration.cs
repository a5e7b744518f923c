/*
 * Handlers for the ribbon items that open each client sub-page inside this container, plus the
 * search edits that open the shared search grid. Each page handler creates its page once, keeps it
 * in a field so later clicks reuse it, and passes it to GenerateForm. It then branches on the
 * shared CurrCRUDState string. "Inserted" puts the page into add mode. "Updated" reloads the
 * record only when GenerateNewForm is set. Any other state loads the record for the id typed in
 * seClientBOID, if one is present. Zoom handlers on the brokerage pages open a detail control for
 * the selected grid row through the same GenerateForm path.
 */
using System;

using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Bars;
using Model;
using FenraTo.ClientMaster;
using FenraTo;
using DevExpress.Xpf.Grid;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using FenraTo.Master.BrokerageMaster;
using FenraTo.Master.ExtraChargesMaster;
using FenraTo.Master;
using System.ServiceModel;

namespace FenraTo.ClientMaster
{
   public partial class ClientContainer : AppControls.BaseControl
    {
        #region Form Generation Methods


        /// <summary>
        /// Opens the first KRA page and also copies the back-office id into its application number
        /// while inserting or updating.
        /// </summary>
        private void bbKRAI_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The page is created on the first click only, so later clicks show the same instance
            // with whatever it already holds.
            if (_KRADetails1 == null) _KRADetails1 = new KRADetailsI();
            GenerateForm(FormName.KRAI, _KRADetails1);
            
            
           
            // CurrCRUDState is compared as plain strings. Any value other than these two, such as
            // a browsing state, falls to the else branch.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                {
                    _KRADetails1.AddClick(CurrCRUDState.ToString());
                }
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                {
                    // The id comes from seClientBOID when it has text, otherwise from
                    // ClientInformationContext.Backofficeid. For example, an empty box loads the
                    // record for the context's id.
                    _KRADetails1.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
                }
                // Copies txtBackofficid from the client information page into txtapplicatonno.
                // Blank or whitespace-only text becomes an empty string. This runs for both insert
                // and update, after any record load.
                _KRADetails1.txtapplicatonno.Text = !string.IsNullOrWhiteSpace(_ClientInformation.txtBackofficid.Text) ? _ClientInformation.txtBackofficid.Text : string.Empty;
                // validation receives the page's ToString() result, which is the page's full type
                // name unless the class overrides ToString.
                validation(_KRADetails1.ToString());
            }
            else
            {
                // Outside insert and update, the record loads only when an id has been typed. With
                // an empty box nothing is fetched, and the reused page keeps its earlier contents.
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _KRADetails1.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// Same flow as the first KRA page, but without the application-number copy and without the
        /// validation call.
        /// </summary>
        private void bbKRAII_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_KRADetailsII == null) _KRADetailsII = new KRADetailsII();
            GenerateForm(FormName.KRAII, _KRADetailsII);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _KRADetailsII.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _KRADetailsII.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                     _KRADetailsII.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
        }

        /// <summary>
        /// Central KYC page, following the shared create, GenerateForm, then state-branch sequence.
        /// </summary>
        private void bbCentralKycDetail_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_CentralKycDetails == null) _CentralKycDetails = new CentralKycDetails();
            GenerateForm(FormName.CentralKycDetail, _CentralKycDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _CentralKycDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _CentralKycDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                    _CentralKycDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
        }


        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Prepares gcSearch and shows it. The refresh flag is cleared, gc_RadioButtonChecked is
        /// attached, columns are generated, and the MDI layout group is switched to its first tab
        /// before ShowDialog is called.
        /// </summary>
        private void searchMethod()
        {

            gcSearch.IsRefreshClick = false;
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            GridColumnGenerator();
            ((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedTabIndex = 0;
            gcSearch.ShowDialog();
        }

        /// <summary>
        /// Client search sets _flagtrue to false and clears the terminal box. The terminal search
        /// does the reverse, so only one of the two boxes holds text when the dialog opens.
        /// </summary>
        private void seClientBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            this._flagtrue = false;
            if (!string.IsNullOrWhiteSpace(seTerminalBOID.Text))
            {
                this.seTerminalBOID.Text = string.Empty;
            }

            searchMethod();
        }

        /// <summary>
        /// Dummy client search clears _flagtrue like the client search, but records "DummySetting"
        /// in FiredFrom and leaves the terminal box untouched.
        /// </summary>
        private void seDummyClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            _flagtrue = false;
            FiredFrom = "DummySetting";
            searchMethod();

        }
        /// <summary>
        /// Branch search only raises _flagBranchtrue. It does not change _flagtrue or clear either
        /// of the other boxes.
        /// </summary>
        private void seBranchBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            _flagBranchtrue = true;
            searchMethod();
        }

        /// <summary>
        /// Terminal search sets _flagtrue to true, clears the client box, and blanks
        /// ClientContainerContext.Fullname1 so no stale client name stays with the cleared id.
        /// </summary>
        private void seTerminalBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            _flagtrue = true;
            if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
            {
                this.seClientBOID.Text = string.Empty;
                ClientContainerContext.Fullname1 = string.Empty;
            }
            searchMethod();
        }
        /// <summary>
        /// The bank page is built with ClientInformationContext on its first creation only. Later
        /// clicks keep the context object it received then.
        /// </summary>
        private void bbBankDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_BankDetails == null) _BankDetails = new BankDetails(ClientInformationContext);
            // The client's full name is pushed to Clientcode before the page is shown, on every
            // click and in every state.
            Clientcode.ClientFullName = ClientInformationContext.Fullname;
            GenerateForm(FormName.BankDPDetail, _BankDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _BankDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _BankDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
                // Like the first KRA page, validation runs in both insert and update mode, after
                // any record load.
                validation(_BankDetails.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _BankDetails.getRecord(0, sBOID);
                }
            }
        }

        /// <summary>
        /// Each of these fields remembers which brokerage page instance already has its zoom
        /// handlers attached. They stay null until the first click for that page.
        /// </summary>
        private BrokerageI _ZoomBrokerageI = null;
        private BrokerageII _ZoomBrokerageII = null;
        private BrokerageIII _ZoomBrokerageIII = null;

        private void bbBrokerageI_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_BrokerageI == null) _BrokerageI = new BrokerageI();
            // Zoom handlers go on once per page instance: the page is reused across clicks, and
            // InitAllPages may create it before the first click.
            if (_ZoomBrokerageI != _BrokerageI)
            {
            _ZoomBrokerageI = _BrokerageI;

            // Reads the selected jobbing row from the sending page's grid and opens a
            // NormalBrokerage detail for its BrokCode, using the shared BrokZoom form name.
            _BrokerageI.BrokIZoom += (s1, e1) =>
            {
                string BrokCode = string.Empty;
                JobbingBrokSC p = (JobbingBrokSC)((BrokerageI)s1).grdJobbing.SelectedItem;
                BrokCode = p.BrokCode;
                NormalBrokerage ctrl = new NormalBrokerage(BrokCode);
                // This detail gets its own crud control assigned as the current one before it is
                // shown. The other zoom details are shown without this step.
                ctrl._CurrCRUDControl = ctrl.crud;
                GenerateForm(FormName.BrokZoom, ctrl);
            };

            // Delivery zoom reads the selected row of grdDelivery and opens a DeliveryBrokerage
            // detail for its brokerage code.
            _BrokerageI.BrokIIZoom += (s1, e1) =>
            {
                string DelbrokCode = string.Empty;
                DeliveryBrokSC delData = (DeliveryBrokSC)((BrokerageI)s1).grdDelivery.SelectedItem;
                DelbrokCode  = delData.BrokCode;
                DeliveryBrokerage ctrl = new DeliveryBrokerage(DelbrokCode);
                GenerateForm(FormName.BrokZoom, ctrl);
            };

            }
            // The page is shown only after the handlers are in place, so a zoom raised once it is
            // displayed already has a listener.
            GenerateForm(FormName.BrokerageI, _BrokerageI);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _BrokerageI.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _BrokerageI.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))  
                {
                    _BrokerageI.getRecord(0, sBOID);
                }
            }
        }
        private void bbBrokerageII_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_BrokerageII == null) _BrokerageII = new BrokerageII();
            // Zoom handlers go on once per page instance: the page is reused across clicks, and
            // InitAllPages may create it before the first click.
            if (_ZoomBrokerageII != _BrokerageII)
            {
            _ZoomBrokerageII = _BrokerageII;
            // Turnover zoom opens a TurnOverBrokerage detail for the Cturnbrokcode of the selected
            // grdTurnover row.
            _BrokerageII.BrokITurnZoom += (s1, e1) =>
            {
                string TurnOverBrok = string.Empty;
                TurnoverBrokSC turnBrok = (TurnoverBrokSC)((BrokerageII)s1).grdTurnover.SelectedItem;
                TurnOverBrok = turnBrok.Cturnbrokcode;
                TurnOverBrokerage ctrl = new TurnOverBrokerage(TurnOverBrok);
                GenerateForm(FormName.BrokZoom, ctrl);
            };

            // Carry-forward zoom opens a CarryForwardBrokerage detail for the Cbadlabrokcode of
            // the selected grdCarryForward row.
            _BrokerageII.BrokICarryZoom += (s1, e1) =>
            {
                string CarryDfwd = string.Empty;
                CarryForwardBrokSC objCarryfwd = (CarryForwardBrokSC)((BrokerageII)s1).grdCarryForward.SelectedItem;
                CarryDfwd  = objCarryfwd.Cbadlabrokcode;
                CarryForwardBrokerage ctrl = new CarryForwardBrokerage(CarryDfwd);
                GenerateForm(FormName.BrokZoom, ctrl);
            };

            }
            GenerateForm(FormName.BrokerageII, _BrokerageII);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _BrokerageII.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _BrokerageII.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _BrokerageII.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// Opens the third brokerage page, despite the handler name. Its single zoom handler leads
        /// to extra levies charges.
        /// </summary>
        private void bbBrokerage_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_BrokerageIII == null) _BrokerageIII = new BrokerageIII();
            // Zoom handlers go on once per page instance: the page is reused across clicks, and
            // InitAllPages may create it before the first click.
            if (_ZoomBrokerageIII != _BrokerageIII)
            {
            _ZoomBrokerageIII = _BrokerageIII;
            // Opens a GlobalCharges detail for the Clientextrabrokcode of the selected
            // grdExtraLevies row.
            _BrokerageIII.BrokIIIZoom += (s1, e1) =>
            {
                string glbCharges = string.Empty;
                ExtraLeviesChargesSC obj = (ExtraLeviesChargesSC)((BrokerageIII)s1).grdExtraLevies.SelectedItem;
                glbCharges  = obj.Clientextrabrokcode;
                GlobalCharges ctrl = new GlobalCharges(glbCharges);
                GenerateForm(FormName.BrokZoom, ctrl);
            };
            }
            GenerateForm(FormName.BrokerageIII, _BrokerageIII);

            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _BrokerageIII.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _BrokerageIII.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _BrokerageIII.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// Institutional parameters page. In update mode the reload also requires either typed text
        /// or a non-null ClientInformationContext.
        /// </summary>
        private void bbInstitutional_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_InstParameter == null) _InstParameter = new InstitutionalParameter();
            GenerateForm(FormName.Institutional, _InstParameter);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _InstParameter.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    if (!string.IsNullOrEmpty(seClientBOID.Text) || ClientInformationContext != null)
                        _InstParameter.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _InstParameter.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// SMS and directors page, with the same guarded update reload as the institutional page.
        /// </summary>
        private void bbSMS_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_SmsUserDefine == null) _SmsUserDefine = new SMSandDirectors();
            GenerateForm(FormName.SMS, _SmsUserDefine);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _SmsUserDefine.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    if (!string.IsNullOrEmpty(seClientBOID.Text) || ClientInformationContext != null)
                        _SmsUserDefine.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());                
                // Runs for both insert and update, whether or not a record was reloaded, so the
                // user-defined fields are editable in either mode. In other states this call is
                // skipped.
                _SmsUserDefine.UserDefineReadOnly(false);
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _SmsUserDefine.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// Grouping page. Add mode here also receives ClientInformationContext.Branchcode, so the
        /// context must be set before inserting.
        /// </summary>
        private void bbGroupingDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_GroupingDetails == null) _GroupingDetails = new GroupingDetails();
            GenerateForm(FormName.GroupingDetails, _GroupingDetails);      
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _GroupingDetails.AddClick(CurrCRUDState.ToString(), ClientInformationContext.Branchcode);
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _GroupingDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _GroupingDetails.getRecord(0, sBOID);
                }
            }
        }
        /// <summary>
        /// Other details page, following the same sequence as the bank page.
        /// </summary>
        private void bbOtherDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (_OtherDetails == null) _OtherDetails = new OtherDetails();
            GenerateForm(FormName.OtherDetails, _OtherDetails);
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _OtherDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated" && GenerateNewForm)
                    _OtherDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
                // validation runs after the add or reload step, for both insert and update.
                validation(_OtherDetails.ToString());
            }
            else
            {
                string sBOID = string.IsNullOrEmpty(seClientBOID.Text) ? string.Empty : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(sBOID))
                {
                    _OtherDetails.getRecord(0, sBOID);
                }
            }
        }

        #endregion

    }
}
