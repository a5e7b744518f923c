/*
 * Part of the client master container that sets the client sub-forms to read-only, opens the
 * client search dialog from four search editors, and opens the Brokerage I, Institutional and KRA
 * II sub-forms. Each search handler first sets _flagtrue, _flagBranchtrue or FiredFrom and may
 * clear the other BOID field, then calls searchMethod. Each sub-form handler creates its form if
 * the field is null, shows it through GenerateForm, and then uses CurrCRUDState to decide between
 * starting an add and loading a record. The back-office id for loading comes from seClientBOID
 * text, or from ClientInformationContext.Backofficeid when that text is empty.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;

namespace FenraTo.ClientMasterInst
{
    public partial class ClientContainer : BaseControl
    {
        /// <summary>
        /// <Description>This method make readonlytrue for client information form</Description>
        /// </summary>
        private void ReadOnlyTrue()
        {
            /*  Below written condition is for when form is load first time that time ClientInformationContext are just initilize but not set then
             "ClientInformationContext is null and gives error" So below condition check if object is null then it should not be make it read only. */
            if (ClientInformationContext != null)
                ClientInformationContext.IsReadOnly = true;

            // Unlike ClientInformationContext above, none of these sub-form fields is checked for
            // null, so every one of them must already hold an instance when this method runs.
            _BankDetails.IsReadOnly();
            _BillDetails.IsReadOnly();
            _BrokerageI.IsReadOnly();
            _BrokerageII.IsReadOnly();
            _BrokerageIII.IsReadOnly();
            _ExtraDetails.IsReadOnly();
            _GroupingDetails.IsReadOnly();
            _InstParameter.IsReadOnly();
            _KRADetails1.IsReadOnly();
            _KRADetailsII.IsReadOnly();
            _MinorDetails.IsReadOnly();
            _OtherDetails.IsReadOnly();
            _ProductDetails.IsReadOnly();
            _RemissierDetails1.IsReadOnly();
            _RemissierDetails.IsReadOnly();
            _SmsUserDefine.IsReadOnly();
            _JointHolders.IsReadOnly();

            //FATCA
            _FatcaDetails.IsReadOnly();
            _FatcaDetails1.IsReadOnly();
            _ShFatcaDetails.IsReadOnly();
            _ThFatcaDetails.IsReadOnly();
            _NonIndFatcaDetails.IsReadOnly();

            //Central KYC
            _CentralKycDetails.IsReadOnly();
        }

        /// <summary>
        /// <Description>Refreshes the contract grid when the contract parameter changes</Description>
        /// </summary>
        /// <param name="ChargesType"></param>
        void _InstParameter_ContractParameterStateChanged(string ChargesType)
        {
            // The ChargesType argument is not read, so any state change of the contract parameter
            // rebuilds the contract grid the same way.
            UpdateContractGrid();
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            // Shows a fixed message and does nothing else.
            System.Windows.MessageBox.Show("Under Construction.");
        }
        /// <summary>
        /// <Description>Opens the client search window</Description>
        /// </summary>
        private void searchMethod()
        {
            // IsRefreshClick is set back to false before every opening of the search dialog.
            gcSearch.IsRefreshClick = false;
            gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
            // The columns are generated after the handler is attached and before the dialog is
            // shown, so the grid is set up by the time it appears.
            GridColumnGenerator();
            gcSearch.ShowDialog();
        }

        /// <summary>
        /// <Description>This method is for getting details by clientboid</Description>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void seClientBOID_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
        {
            // _flagtrue is false for a client BOID search and true for a terminal BOID search, so
            // the flag records which editor started the search.
            _flagtrue = false;
            ctxtclientname.Text = string.Empty;
            // The terminal BOID is cleared only when it holds non-whitespace text; the terminal
            // handler mirrors this for the client BOID.
            if (!string.IsNullOrWhiteSpace(seTerminalBOID.Text))
            {
                seTerminalBOID.Text = string.Empty;
            }
            searchMethod();
        }
        private void seDummyClient_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
        {
            _flagtrue = false;
            // FiredFrom is set only here among the search handlers shown, and none of them resets
            // it.
            FiredFrom = "DummySetting";
            searchMethod();
        }
         private void seBranchBOID_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
        {
            // Unlike the other handlers, this one leaves _flagtrue and the BOID and name text
            // boxes as they are.
            _flagBranchtrue = true;

            searchMethod();
        }
        private void seTerminalBOID_SearchClicked(object sender, AppControls.SimpleSearchEditArgs e)
        {
            // The client name is cleared only together with the client BOID, when that BOID holds
            // text.
            _flagtrue = true;
            if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
            {
                seClientBOID.Text = string.Empty;
                ctxtclientname.Text = string.Empty;
            }
            searchMethod();
        }

        /// <summary>
        /// Holds the BrokerageI instance that already has zoom handlers attached. It is null before
        /// the first click, and it differs from _BrokerageI again only if that field is given a new
        /// instance.
        /// </summary>
        private BrokerageI _ZoomBrokerageI = null;

        /// <summary>
        /// <Description>This method is open Brokerage1 form in Brokerage Details</Description>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bbBrokerageI_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // The form is created only when the field is null, so later clicks reuse the same
            // instance and its state.
            if (_BrokerageI == null)
                _BrokerageI = new BrokerageI();

            // Handlers are added once per _BrokerageI instance, since the form is kept and reused
            // across clicks (InitAllPages may create it first) and one zoom event must open the
            // zoom form once.
            if (_ZoomBrokerageI != _BrokerageI)
            {
                _ZoomBrokerageI = _BrokerageI;
            _BrokerageI.BrokIZoom += new EventHandler((s1, e1) =>
            {
                string BrokCode = string.Empty;
                // Each zoom handler casts the sender's selected grid row to the model type, reads
                // its code and opens the matching master form under FormName.BrokZoom. The cast
                // needs a selected row of that type in that grid.
                BrokCode = ((Model.JobbingBrokSC)((BrokerageI)s1).grdJobbing.SelectedItem).BrokCode;
                FenraTo.Master.BrokerageMaster.NormalBrokerage _child = new FenraTo.Master.BrokerageMaster.NormalBrokerage(BrokCode);
                GenerateForm(FormName.BrokZoom, _child);
            });

            _BrokerageI.BrokIIZoom += new EventHandler((s1, e1) =>
            {
                string BrokCode = string.Empty;
                BrokCode = ((Model.DeliveryBrokSC)((BrokerageI)s1).grdDelivery.SelectedItem).BrokCode;
                FenraTo.Master.BrokerageMaster.DeliveryBrokerage _child = new FenraTo.Master.BrokerageMaster.DeliveryBrokerage(BrokCode);
                GenerateForm(FormName.BrokZoom, _child);
            });

            _BrokerageI.BrokIIIZoom += new EventHandler((s1, e1) =>
            {
                string BrokCode = string.Empty;
                // Extra levies use the Clientextrabrokcode property and open the global charges
                // master form rather than a brokerage form.
                BrokCode = ((Model.ExtraLeviesChargesSC)((BrokerageI)s1).grdExtraLevies.SelectedItem).Clientextrabrokcode;
                FenraTo.Master.ExtraChargesMaster.GlobalCharges _child = new FenraTo.Master.ExtraChargesMaster.GlobalCharges(BrokCode);
                GenerateForm(FormName.BrokZoom, _child);
            });

            _BrokerageI.BrokITurnZoom += new EventHandler((s1, e1) =>
            {
                string BrokCode = string.Empty;
                BrokCode = ((Model.TurnoverBrokSC)((BrokerageI)s1).grdTurnover.SelectedItem).Cturnbrokcode;
                FenraTo.Master.BrokerageMaster.TurnOverBrokerage _child = new FenraTo.Master.BrokerageMaster.TurnOverBrokerage(BrokCode);
                GenerateForm(FormName.BrokZoom, _child);
            });
            }

            // The form is shown before its data is loaded or an add is started.
            GenerateForm(FormName.BrokerageI, _BrokerageI);
            // State "Inserted" calls AddClick("Inserted"), and state "Updated" loads the record
            // without checking the id for emptiness. Any other state loads only when the id is
            // non-empty. The single | evaluates both comparisons but gives the same result as ||.
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _BrokerageI.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _BrokerageI.getRecord(0, (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // Example: with seClientBOID empty, the id falls back to
                // ClientInformationContext.Backofficeid. Because IsNullOrEmpty is used, text made
                // only of spaces still counts as an id.
                string BO_ID = (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(BO_ID))
                {
                    _BrokerageI.getRecord(0, BO_ID);
                }
            }
            
        }
      

        /// <summary>
        /// <Description>This method is open institutional form in ProductItem Details</Description>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bbInstitutional_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // Same lazy creation as Brokerage I, but no zoom handlers are attached.
            if (_InstParameter == null)
                _InstParameter = new InstitutionalParameter();

            GenerateForm(FormName.Institutional, _InstParameter);
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _InstParameter.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _InstParameter.getRecord(0, (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }
            else
            {
                // The getRecord call below evaluates the same expression again instead of using
                // BO_ID, so it receives the same value.
                string BO_ID = (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(BO_ID))
                    _InstParameter.getRecord(0, (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
            }

        }

        /// <summary>
        /// <Description>This method is open KRAII form in KRA</Description>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bbKRAII_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (_KRADetailsII == null)
                _KRADetailsII = new KRADetailsII();

            // The layout changes below run after GenerateForm on every click: layGrp15 is widened
            // to 700 and four groups are collapsed each time.
            GenerateForm(FormName.KRAII, _KRADetailsII);
            ((FrameworkElement)_KRADetailsII.layGrp15).Width = 700;
            ((UIElement)_KRADetailsII.layGrp1).Visibility = Visibility.Collapsed;
            ((UIElement)_KRADetailsII.layGrp12).Visibility = Visibility.Collapsed;
            ((UIElement)_KRADetailsII.layGrp18).Visibility = Visibility.Collapsed;
            ((UIElement)_KRADetailsII.layGrp21).Visibility = Visibility.Collapsed;
            // Here || is used, but the branches are the same as in the two handlers above.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (CurrCRUDState == "Inserted")
                    _KRADetailsII.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                {
                   
                    _KRADetailsII.getRecord(0, (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
                }
            }
            else
            {
                string BO_ID = (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString();
                if (!string.IsNullOrEmpty(BO_ID))
                    _KRADetailsII.getRecord(0, (string.IsNullOrEmpty(seClientBOID.Text)) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
              
            }
        }




    }
}
