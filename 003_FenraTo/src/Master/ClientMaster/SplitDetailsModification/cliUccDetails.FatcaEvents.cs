/*
 * Reacts to edits on the client detail screen: it gathers ticked address proofs, checks a typed
 * PAN against the server for another client holding it, locks nationality by entity value, and
 * copies lookup choices into three FATCA detail objects (FatcaDetailsContext,
 * SHFatcaDetailsContext, THFatcaDetailsContext). The FATCA handlers act only while CurrCRUDState
 * equals "Updated", so a value picked in any other state changes the control but not the detail
 * object. The PAN check takes two steps: losing focus on the PAN box starts an asynchronous call
 * on loWebSrv, and the completion handler compares the answer with txtcode. The corporate service
 * and tax payment reason lookups also rewrite the shown text or unlock a matching free-text box.
 */
#region [0] Namespace CLR
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Microsoft.VisualBasic;
using System.Data.SqlClient;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Windows.Threading;
#endregion [0] Namespace CLR
#region [0] Namespace DevExpress
using DevExpress.Xpf.Grid;
#endregion [0] Namespace DevExpress
#region [0] Namespace Master
using Model;
using System.Windows.Controls.Primitives;
using DevExpress.XtraReports.UI;
using AppControls;
#endregion [0] Namespace Master
#region [0] Namespace Helper
using TalteTra;
#endregion [0] Namespace Helper


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl
    {
        #region [1.4] Event CheckBox

        /// <summary>
        /// Collects the description of every ticked address proof. The client address proof changed
        /// alert that another version writes from it (through an alert store and notification
        /// classes this version holds none of) is not written here.
        /// </summary>
        private void cbomainaddproof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Any failure in the loop ends here and is written to the error log instead of
            // reaching the caller, for example a selected item that is not a getAddProof and so
            // fails the cast.
            try
            {
                string CodeMaster = string.Empty;
                string DescMaster = string.Empty;
                if (cbomainaddproof.SelectedItems.Count > 0)
                {
                    // Each description gets a trailing comma, so descriptions X and Y give "X,Y,"
                    // and a single one gives "X,". With nothing ticked the list stays empty.
                    for (int i = 0; i <= cbomainaddproof.SelectedItems.Count - 1; i++)
                    {
                        // The cast reads CMAINADDPROOFDESC, so the list holds descriptions, not
                        // codes.
                        string _Desc = ((Model.getAddProof)cbomainaddproof.SelectedItems[i]).CMAINADDPROOFDESC;
                        CodeMaster += _Desc + ",";
                    }
                }

            }
            catch (Exception ex)
            {
                // The log entry carries the handler's own name, taken by reflection, so entries
                // from this handler and from the correspondence handler can be told apart.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the main address proof handler, for the correspondence address proofs (its
        /// alert, too, is another version's and not written here).
        /// </summary>
        private void cboCorraddproof_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                string CodeMaster = string.Empty;
                string DescMaster = string.Empty;
                if (cboCorraddproof.SelectedItems.Count > 0)
                {
                    for (int i = 0; i <= cboCorraddproof.SelectedItems.Count - 1; i++)
                    {
                        // Correspondence items are read through the same getAddProof type and the
                        // same CMAINADDPROOFDESC field as the main address proofs.
                        string _Desc = ((Model.getAddProof)cboCorraddproof.SelectedItems[i]).CMAINADDPROOFDESC;
                        CodeMaster += _Desc + ",";
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        private void tabControl_SelectionChanged_1(object sender, SelectionChangedEventArgs e)
        {
        }

        private void cbopIDProof_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Convert.ToString turns a null edit value into an empty string, so closing the popup
            // with nothing chosen clears the text.
            this.cbopIDProof.Text = Convert.ToString(e.EditValue);
        }

        private void cbopPanExemptCategory_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // SelectedIndex is -1 when nothing is selected, and the handler then keeps whatever
            // text is shown.
            if (cbopPanExemptCategory.SelectedIndex < 0)
                return;
            // Shows the chosen category's description in place of the edit value itself.
            if (e.EditValue != null)
                this.cbopPanExemptCategory.Text = ((Model.PanExpmptCategorySC)e.EditValue).CPANEXEMPTDESC;
        }

        private void cbopOccupation_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // The edit value is cast straight to OccupationDetailsSC, and its description replaces
            // the shown text.
            this.cbopOccupation.Text = ((Model.OccupationDetailsSC)e.EditValue).COCCUPATIONDESC;
            
        }

        private void cbopCompanyStatus_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
        }

        private void txtpanno_LostFocus(object sender, RoutedEventArgs e)
        {
            // Each focus loss makes a new service client and stores it in loWebSrv, so the
            // completion handler below is attached to that new client.
            loWebSrv = ServiceFactory.CreateMasterClient();
            // The handler is attached before the call is made, so the result of this call reaches
            // loWebSrv_getDuplicatePanCardCompleted.
            loWebSrv.getDuplicatePanCardCompleted += new EventHandler<FenraTo.MasterProxy.getDuplicatePanCardCompletedEventArgs>(loWebSrv_getDuplicatePanCardCompleted);
            // Sends the PAN text as typed, with an empty string as the second argument. The reply
            // arrives later in loWebSrv_getDuplicatePanCardCompleted.
            loWebSrv.getDuplicatePanCardAsync(txtpanno.Text, string.Empty);
        }

        /// <summary>
        /// Runs when the duplicate PAN call finishes and reports a clash with a different client.
        /// </summary>
        private void loWebSrv_getDuplicatePanCardCompleted(object sender, FenraTo.MasterProxy.getDuplicatePanCardCompletedEventArgs e)
        {
            // Starts as an empty list, but the out argument of DeCompressor.Execute replaces it.
            List<Model.getClientDetailsSC> loReturn = new List<Model.getClientDetailsSC>();

            // The list is read only when both ErrorHandle and Execute return true. Otherwise this
            // handler shows nothing.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty)
                && DeCompressor.Execute<List<Model.getClientDetailsSC>>(e.Result, out loReturn, false, "Txn Failed", "/LDMaster/"))
            {
                if (loReturn.Count > 0)
                {
                    // Only the first returned client is compared. If it is the client open in
                    // txtcode, the PAN is its own and no alert appears. For example, editing
                    // client A001 when the first row is for B002 shows "Pan No. already exist for
                    // Client B002".
                    if (loReturn[0].CClientCode != txtcode.Text)
                    {
                        // The alert is tied to txtpanno, the box that started the check.
                        MessageHelper.Show("Pan No. already exist for Client " + loReturn[0].CClientCode, "Alert", txtpanno);
                    }
                }
            }

        }

        private void txtEntity_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Nationality locking is applied only while myPager is disabled. Otherwise the entity
            // value is ignored here.
            if (!this.myPager.IsEnabled)
            {
                // Only an exact "N" makes nationality read-only. Any other text, including empty
                // or lower-case "n", makes it editable again.
                if (txtEntity.Text == "N")
                    this.cbopNationality.IsReadOnly = true;
                else
                    this.cbopNationality.IsReadOnly = false;
            }
        }
        #endregion

        #region non kyc
        private void cboamlcategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
            }
        }
        #endregion

        #region FATCA DETAILS
        private void leIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Each FATCA handler first checks that CurrCRUDState is exactly "Updated". In any
            // other state the pick stays on the control and FatcaDetailsContext is left as it was.
            if (this.CurrCRUDState == "Updated")
            {
                // A null edit value leaves the stored code untouched, and a blank one stores
                // string.Empty. Anything else is stored untrimmed, so " A" is kept as " A".
                if (e.EditValue != null)
                    FatcaDetailsContext.IDtype1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;

            }
        }

        private void leIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Same rule as the first ID proof, applied to the second slot, IDtype2Code.
                if (e.EditValue != null)
                    FatcaDetailsContext.IDtype2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Third slot, IDtype3Code: a null value keeps the old code and a blank one stores
                // string.Empty.
                if (e.EditValue != null)
                    FatcaDetailsContext.IDtype3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Fourth slot, IDtype4Code, under the same null and blank rule.
                if (e.EditValue != null)
                    FatcaDetailsContext.IDtype4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Tax residences follow the ID proof rule. This one fills Taxresidence1Code.
                if (e.EditValue != null)
                    FatcaDetailsContext.Taxresidence1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Second tax residence slot, Taxresidence2Code, with the same rule.
                if (e.EditValue != null)
                    FatcaDetailsContext.Taxresidence2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Third tax residence slot, Taxresidence3Code.
                if (e.EditValue != null)
                    FatcaDetailsContext.Taxresidence3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Fourth tax residence slot, Taxresidence4Code.
                if (e.EditValue != null)
                    FatcaDetailsContext.Taxresidence4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The as-cast gives null when nothing is selected or the item is of another type,
                // and cFatcaCatCode then keeps its earlier value.
                Model.ClientUccCategoryMasterSC item = this.cbcFatcaCategory.SelectedItem as Model.ClientUccCategoryMasterSC;
                if (item != null)
                    FatcaDetailsContext.cFatcaCatCode = item.TaxStatusCode;
            }
        }

        private void leSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Source of wealth is stored under the same null and blank rule as the ID proofs.
                if (e.EditValue != null)
                    FatcaDetailsContext.cSourceofwealth = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The tax exemption code is stored the same way.
                if (e.EditValue != null)
                    FatcaDetailsContext.cTaxexemptcode = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;

            }
        }

        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The stored code is the Str2 column of the selected tblld row, not its display
                // text. A null selection gives null here.
                String My_String = this.cbcListedExch.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcListedExch.SelectedItem).Str2);
                // Only a non-blank Str2 is stored, so clearing the selection never clears
                // cListedExchCode.
                if (!string.IsNullOrWhiteSpace(My_String))
                    FatcaDetailsContext.cListedExchCode = My_String;
            }
        }

        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                String My_String = this.cbcAddressType.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcAddressType.SelectedItem).Str2);
                // Address type uses the same Str2 lookup. A blank or missing selection keeps
                // AddressTypeCode.
                if (!string.IsNullOrWhiteSpace(My_String))
                    FatcaDetailsContext.AddressTypeCode = My_String;
            }
        }

        private void cbcGIINno_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                String My_String = this.cbcGIINno.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcGIINno.SelectedItem).Str2);
                // The GIIN pick is stored the same way, into GIINCodeCode.
                if (!string.IsNullOrWhiteSpace(My_String))
                    FatcaDetailsContext.GIINCodeCode = My_String;
            }
        }

        private void cbcCountryBirth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Country of birth follows the null and blank rule of the ID proofs.
                if (e.EditValue != null)
                    FatcaDetailsContext.CountryBirthCode = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;

            }
        }

        private void cbcCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Both the write and the lookup below read FatcaDetailsContext, so nothing runs
                // when it is null.
                if (FatcaDetailsContext != null)
                {
                    if (e.EditValue != null)
                        FatcaDetailsContext.CorpServicesCode = ReturnCorpServiceCode(Convert.ToString(e.EditValue));

                    // The display text is rebuilt from the stored code, using the entries of
                    // _static.CorpServices.
                    Model.ComboBoxSource source = _static.CorpServices;
                    // Keeps the entries whose ValueMember contains the stored code. A null code
                    // rejects every entry, so the text is left alone. This step also runs when the
                    // edit value was null and then redisplays the code already stored.
                    var DisplayName = from e1 in source
                                      where FatcaDetailsContext.CorpServicesCode != null && e1.ValueMember.Contains(FatcaDetailsContext.CorpServicesCode)
                                      select e1;

                    // The deferred query is enumerated again on each FirstOrDefault call. The
                    // first match's DisplayMember replaces the shown text, and with no match the
                    // text stays as it was.
                    if (DisplayName.FirstOrDefault() != null)
                        this.cbcCorpService.Text = DisplayName.FirstOrDefault().DisplayMember;
                }
            }
        }
        #endregion

        #region SH FATCA DETAILS
        private void cbcSHFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The SH handlers mirror the main FATCA ones but write SHFatcaDetailsContext. As
                // in the main section, a null as-cast result keeps cSHFatcaCatCode.
                Model.ClientUccCategoryMasterSC item = this.cbcSHFatcaCategory.SelectedItem as Model.ClientUccCategoryMasterSC;
                if (item != null)
                    SHFatcaDetailsContext.cSHFatcaCatCode = item.TaxStatusCode;
            }
        }

        private void leSHIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH ID proof slot one: a null value keeps the code and a blank one stores
                // string.Empty.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHIDtype1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void leSHIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH ID proof slot two, with the same rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHIDtype2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leSHIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH ID proof slot three, with the same rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHIDtype3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leSHIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH ID proof slot four, with the same rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHIDtype4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcSHTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // First SH tax residence, stored under the ID proof rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHTaxresidence1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void cbcSHTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Second SH tax residence.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHTaxresidence2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void cbcSHTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Third SH tax residence.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHTaxresidence3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void cbcSHTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Fourth SH tax residence.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.SHTaxresidence4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }


        private void leSHSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH source of wealth, with the same null and blank rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.cSHSourceofwealth = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void leSHTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // SH tax exemption code, with the same rule.
                if (e.EditValue != null)
                    SHFatcaDetailsContext.cSHTaxexemptcode = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void cbcSHListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The code is the Str2 of the selected row. A null selection gives null, and null
                // is not stored.
                String My_String = this.cbcSHListedExch.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcSHListedExch.SelectedItem).Str2);
                if (!string.IsNullOrWhiteSpace(My_String))
                    SHFatcaDetailsContext.cSHListedExchCode = My_String;
            }
        }

        private void cbcSHAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Same Str2 lookup for the SH address type. A blank value keeps SHAddressTypeCode.
                String My_String = this.cbcSHAddressType.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcSHAddressType.SelectedItem).Str2);
                if (!string.IsNullOrWhiteSpace(My_String))
                    SHFatcaDetailsContext.SHAddressTypeCode = My_String;
            }
        }

        private void leSHTaxPayReason1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // This gate tests FatcaDetailsIContext, not the SH context. It passes when
                    // FatcaDetailsIContext exists or a value was picked, and when both are null
                    // nothing below runs.
                    if (FatcaDetailsIContext != null || e.EditValue != null)
                    {
                        // The write itself needs both a picked value and an SHFatcaDetailsContext.
                        if (e.EditValue != null && SHFatcaDetailsContext != null)
                            SHFatcaDetailsContext.TaxPayReasonSH1 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                        
                        // Only the exact value "B" unlocks txtSHTaxPayReason1. Any other value
                        // locks it again, including a null edit value, which Convert.ToString
                        // makes empty.
                        if (Convert.ToString(e.EditValue) == "B")
                            this.txtSHTaxPayReason1.IsReadOnly = false;
                        else
                            this.txtSHTaxPayReason1.IsReadOnly = true;

                    }
                }
            }
        }

        private void leSHTaxPayReason2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // This handler has no FatcaDetailsIContext gate, so the write happens whenever
                    // a value is picked.
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH2 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    
                    // Locking runs even for a null pick, which reads as empty and so locks
                    // txtSHTaxPayReason2.
                    if (Convert.ToString(e.EditValue) == "B")
                        this.txtSHTaxPayReason2.IsReadOnly = false;
                    else
                        this.txtSHTaxPayReason2.IsReadOnly = true;
                }
            }
        }

        private void leSHTaxPayReason3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // The third reason works like the second: it stores a non-null pick and
                    // unlocks its text box only for "B".
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH3 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    
                    if (Convert.ToString(e.EditValue) == "B")
                        this.txtSHTaxPayReason3.IsReadOnly = false;
                    else
                        this.txtSHTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        private void leSHTaxPayReason4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // The fourth reason stores the pick and then locks or unlocks in the same
                    // order.
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH4 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    
                    if (Convert.ToString(e.EditValue) == "B")
                        this.txtSHTaxPayReason4.IsReadOnly = false;
                    else
                        this.txtSHTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        private void cbcSHCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // Both the write and the lookup below read SHFatcaDetailsContext, so nothing
                    // runs when it is null.
                    if (SHFatcaDetailsContext != null)
                    {
                        if (e.EditValue != null)
                            SHFatcaDetailsContext.SHCorpServicesCode = ReturnCorpServiceCode(Convert.ToString(e.EditValue));

                        Model.ComboBoxSource source = _static.CorpServices;
                        // Keeps the entries whose ValueMember contains the SH code. A null code
                        // matches none and leaves the text unchanged.
                        var DisplayName = from e1 in source
                                          where SHFatcaDetailsContext.SHCorpServicesCode != null && e1.ValueMember.Contains(SHFatcaDetailsContext.SHCorpServicesCode)
                                          select e1;

                        // The first match's DisplayMember is shown in cbcSHCorpService.
                        if (DisplayName.FirstOrDefault() != null)
                            this.cbcSHCorpService.Text = DisplayName.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }
        #endregion

        #region TH FATCA
        private void leTHIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH handlers write THFatcaDetailsContext under the same rule: a null value keeps
                // the code, a blank one stores string.Empty, and other text is stored as it came.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THIDtype1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }

        }

        private void leTHIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH ID proof slot two, with the same rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THIDtype2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leTHIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH ID proof slot three, with the same rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THIDtype3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leTHIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH ID proof slot four, with the same rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THIDtype4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTHTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // First TH tax residence, stored under the ID proof rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THTaxresidence1Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTHTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Second TH tax residence.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THTaxresidence2Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTHTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Third TH tax residence.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THTaxresidence3Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTHTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Fourth TH tax residence.
                if (e.EditValue != null)
                    THFatcaDetailsContext.THTaxresidence4Code = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leTHSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH source of wealth, with the same null and blank rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.cTHSourceofwealth = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void leTHTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // TH tax exemption code, with the same rule.
                if (e.EditValue != null)
                    THFatcaDetailsContext.cTHTaxexemptcode = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
            }
        }

        private void cbcTHListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // Stores the Str2 of the selected row as the TH listed exchange code, only when it
                // is non-blank.
                String My_String = this.cbcTHListedExch.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcTHListedExch.SelectedItem).Str2);
                if (!string.IsNullOrWhiteSpace(My_String))
                    THFatcaDetailsContext.cTHListedExchCode = My_String;
            }
        }

        private void cbcTHAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.CurrCRUDState == "Updated")
            {
                // The TH address type keeps its earlier code when Str2 is null or blank.
                String My_String = this.cbcTHAddressType.SelectedItem == null ? null : Convert.ToString(((Model.tblld)this.cbcTHAddressType.SelectedItem).Str2);
                if (!string.IsNullOrWhiteSpace(My_String))
                    THFatcaDetailsContext.THAddressTypeCode = My_String;
            }

        }

        private void leTHTaxPayReason1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // As with the first SH reason, the gate checks FatcaDetailsIContext or a
                    // picked value, and the write below also needs THFatcaDetailsContext.
                    if (FatcaDetailsIContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null && THFatcaDetailsContext != null)
                            THFatcaDetailsContext.TaxPayReasonTH1 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                        
                        // An exact "B" unlocks txtTHTaxPayReason1. Anything else locks it,
                        // including a null pick.
                        if (Convert.ToString((e.EditValue)) == "B")
                            this.txtTHTaxPayReason1.IsReadOnly = false;
                        else
                            this.txtTHTaxPayReason1.IsReadOnly = true;

                    }
                }
            }
        }

        private void leTHTaxPayReason2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.CurrCRUDState != null)
            {
                if (this.CurrCRUDState == "Updated")
                {
                    // The second TH reason writes on any non-null pick, without the
                    // FatcaDetailsIContext gate.
                    if (e.EditValue != null)
                        THFatcaDetailsContext.TaxPayReasonTH2 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                    
                    // An exact "B" unlocks txtTHTaxPayReason2, and every other value, including
                    // empty, locks it.
                    if (Convert.ToString((e.EditValue)) == "B")
                        this.txtTHTaxPayReason2.IsReadOnly = false;
                    else
                        this.txtTHTaxPayReason2.IsReadOnly = true;
                }
            }
        }
        #endregion
    }
}
