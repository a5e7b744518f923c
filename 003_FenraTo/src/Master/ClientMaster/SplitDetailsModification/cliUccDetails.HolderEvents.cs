/*
 * Keeps the detail context objects in step with the user's choices in combo boxes and lookup
 * editors while the control is in the "Updated" state. Almost every handler first checks that
 * CurrCRUDState equals "Updated"; in any other state, including null, a selection leaves the
 * stored codes untouched. Selection-changed handlers read a code property of the selected item,
 * and popup-closed handlers read the popup's EditValue as a string. Several fields are written by
 * both kinds of handler, so whichever event fires last sets the value. A few handlers also rebuild
 * a dependent combo list, toggle a text box's read-only flag, or store a code in a private field
 * instead of a context. Some handlers check CentralKycDetailContext for null first, but others
 * write to it directly, so it has to be assigned before the control enters the "Updated" state.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using DevExpress;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using System.Windows.Interactivity;
using DevExpress.Xpf.Ribbon;
using AppControls;
using Model;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Docking;
using System.Linq;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using System.Data;
using DevExpress.Xpf.Core;
using TalteTra;
using DevExpress.Xpf.Layout.Core;
using System.Data.Common;
namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
       
        /// <summary>
        /// Stores the popup's edit value in TaxPayReasonTH3 and lets txtTHTaxPayReason3 be edited
        /// only when that value is "B".
        /// </summary>
        private void leTHTaxPayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    // A null edit value leaves TaxPayReasonTH3 as it was, a blank value such as "
                    // " is stored as string.Empty, and "B" is stored as "B". THFatcaDetailsContext
                    // is not null-checked here, so it has to be set before this runs.
                    THFatcaDetailsContext.TaxPayReasonTH3 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }

                // Convert.ToString turns a null edit value into an empty string, so null takes the
                // else branch and locks the box. The comparison is case-sensitive, so "b" also
                // locks it.
                if (Convert.ToString(e.EditValue) == "B")
                {
                    txtTHTaxPayReason3.IsReadOnly = false;
                }
                else
                {
                    txtTHTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Same steps as the handler above, applied to TaxPayReasonTH4 and txtTHTaxPayReason4.
        /// </summary>
        private void leTHTaxPayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    // A null edit value keeps the old TaxPayReasonTH4, and a whitespace-only value
                    // is stored as string.Empty.
                    THFatcaDetailsContext.TaxPayReasonTH4 = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }

                // Only the exact value "B" unlocks txtTHTaxPayReason4; null, empty or any other
                // code locks it again.
                if (Convert.ToString(e.EditValue) == "B")
                {
                    txtTHTaxPayReason4.IsReadOnly = false;
                }
                else
                {
                    txtTHTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Turns the chosen value into a code on THFatcaDetailsContext and then sets the combo text
        /// to the matching display name from _static.CorpServices.
        /// </summary>
        private void cbcTHCorpService_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (THFatcaDetailsContext != null)
                {
                    if (e.EditValue != null)
                    {
                        // The stored code comes from ReturnCorpServiceCode, given the edit value
                        // as a string; a null edit value skips this step and keeps the previous
                        // code.
                        THFatcaDetailsContext.THCorpServicesCode = ReturnCorpServiceCode(Convert.ToString(e.EditValue));
                    }

                    // Where is evaluated lazily, so each FirstOrDefault below scans CorpServices
                    // again. When several entries share a CValueMember, the first one supplies the
                    // text. A null edit value is compared as an empty string.
                    IEnumerable<ComboBoxData> query = _static.CorpServices.Where(d => d.CValueMember == Convert.ToString(e.EditValue));

                    // If no entry matches the edit value, the combo text is left as it was.
                    if (query != null && query.FirstOrDefault() != null)
                    cbcTHCorpService.Text = query.FirstOrDefault().DisplayMember;
                }
            }
        }

        /// <summary>
        /// Copies the selected tblld item's Str2 into CActHolderTypeFlagCode and shows that item's
        /// Str1 as the combo text.
        /// </summary>
        private void cbcAccountTypeFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    // The as cast yields null both when nothing is selected and when the item is
                    // of another type; in either case nothing is changed.
                    var item = (this.cbcAccountTypeFlag.SelectedItem as tblld);

                    if (item != null)
                    {
                        CentralKycDetailContext.CActHolderTypeFlagCode = item.Str2;
                        cbcAccountTypeFlag.Text = item.Str1;
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as the flag handler above, writing Str2 to CAccountTypeCode and showing
        /// Str1 as the text.
        /// </summary>
        private void cbcAccountType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    var item = (this.cbcAccountType.SelectedItem as tblld);

                    if (item != null)
                    {
                        CentralKycDetailContext.CAccountTypeCode = item.Str2;
                        cbcAccountType.Text = item.Str1;
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the two handlers above, only the code (Str2) is stored and the combo text is not
        /// reset.
        /// </summary>
        private void cbcCorAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    var item = (this.cbcCorAddressType.SelectedItem as tblld);

                    if (item != null)
                        CentralKycDetailContext.cCorAddressTypeCode = item.Str2;
                }
            }
        }

        /// <summary>
        /// Stores Str2 of the selected tblld item as cPerAddressTypeCode and leaves the combo text
        /// alone.
        /// </summary>
        private void cbcPerAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    var item = (this.cbcPerAddressType.SelectedItem as tblld);

                    if (item != null)
                        CentralKycDetailContext.cPerAddressTypeCode = item.Str2;
                }
            }
        }

        /// <summary>
        /// Stores Str2 of the selected tblld item as cIdentificationTypeCode. No selection, or an
        /// item of another type, changes nothing.
        /// </summary>
        private void cbcIdentificationType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    if (this.cbcIdentificationType.SelectedItem != null)
                    {
                        var item = (this.cbcIdentificationType.SelectedItem as tblld);

                        if (item != null)
                            CentralKycDetailContext.cIdentificationTypeCode = item.Str2;
                    }
                }
            }
        }

        /// <summary>
        /// Stores Str2 of the selected tblld item as cRiskCategoryCode; a missing selection leaves
        /// the previous code in place.
        /// </summary>
        private void cbcRiskCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    var item = (this.cbcRiskCategory.SelectedItem as tblld);

                    if (item != null)
                        CentralKycDetailContext.cRiskCategoryCode = item.Str2;
                }
            }
        }

        /// <summary>
        /// Takes Choldertypecode from the sender's selected getHolderTypeSC item and stores it as
        /// CActHolderTypeCode.
        /// </summary>
        private void leAccountHolderType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    // The selection is read through sender, cast to LookUpEdit, while the check
                    // below tests the leAccountHolderType field itself.
                    LookUpEdit _LookUpEdit = sender as LookUpEdit;
                    string valueMember = string.Empty;

                    if (this.leAccountHolderType != null)
                    {
                        if (_LookUpEdit.SelectedItem != null)
                            valueMember = (_LookUpEdit.SelectedItem as getHolderTypeSC).Choldertypecode;
                    }

                    // valueMember starts as string.Empty, so no selection or a blank code leaves
                    // CActHolderTypeCode unchanged. For example, a code of "01" is stored, but a
                    // code of " " is not.
                    if ((CentralKycDetailContext != null || valueMember != null) && !string.IsNullOrWhiteSpace(valueMember))
                    {
                        CentralKycDetailContext.CActHolderTypeCode = valueMember;
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the holder type handler, taking CCOUNTRYCODE from the selected
        /// CountryLookupSC item and storing it as cCountryofIncorpCode.
        /// </summary>
        private void leCountryIncorp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    LookUpEdit _leCountryIncorp = sender as LookUpEdit;
                    string valueMember = string.Empty;

                    if (this.leCountryIncorp != null)
                    {
                        if (_leCountryIncorp.SelectedItem != null)
                            valueMember = (_leCountryIncorp.SelectedItem as CountryLookupSC).CCOUNTRYCODE;
                    }

                    // An empty or whitespace country code keeps the earlier cCountryofIncorpCode.
                    if ((CentralKycDetailContext != null || valueMember != null) && !string.IsNullOrWhiteSpace(valueMember))
                    {
                        CentralKycDetailContext.cCountryofIncorpCode = valueMember;
                    }
                }
            }
        }

        /// <summary>
        /// Same flow again, storing the selected country's CCOUNTRYCODE as cCountryofResiCode when
        /// it is not blank.
        /// </summary>
        private void leCountryResidence_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    LookUpEdit _leCountryResidence = sender as LookUpEdit;
                    string strLookUp = string.Empty;

                    if (this.leCountryResidence != null)
                    {
                        if (_leCountryResidence.SelectedItem != null)
                            strLookUp = (_leCountryResidence.SelectedItem as CountryLookupSC).CCOUNTRYCODE;
                    }

                    if ((CentralKycDetailContext != null || strLookUp != null) && !string.IsNullOrWhiteSpace(strLookUp))
                    {
                        CentralKycDetailContext.cCountryofResiCode = strLookUp;
                    }
                }
            }
        }

        /// <summary>
        /// Same flow, storing the selected country's CCOUNTRYCODE as cTinIssuingCountryCode when it
        /// is not blank.
        /// </summary>
        private void leTinIssuingCountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    LookUpEdit _leCountryTinIssue = sender as LookUpEdit;
                    string strLookUp = string.Empty;

                    if (this.leTinIssuingCountry != null)
                    {
                        if (_leCountryTinIssue.SelectedItem != null)
                            strLookUp = (_leCountryTinIssue.SelectedItem as CountryLookupSC).CCOUNTRYCODE;
                    }

                    if ((CentralKycDetailContext != null || strLookUp != null) && !string.IsNullOrWhiteSpace(strLookUp))
                    {
                        CentralKycDetailContext.cTinIssuingCountryCode = strLookUp;
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the selected item's Str2 in the private field _loFatherSpouseCode rather than in a
        /// context object.
        /// </summary>
        private void cbcFatherSpouse_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // This condition differs from the other handlers. With any non-null state, a non-null
            // selection is enough, so the code is also captured outside "Updated"; a null state
            // still skips it.
            if (CurrCRUDState != null && (CurrCRUDState == "Updated" || cbcFatherSpouse.SelectedItem != null))
            {
                var item = (this.cbcFatherSpouse.SelectedItem as tblld);

                if (item != null)
                    _loFatherSpouseCode = item.Str2;
            }
        }

        /// <summary>
        /// Same as the handler above, keeping Str2 of the selected tblld item in _loPrefixCode.
        /// </summary>
        private void cbcPreFix_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // As above, any non-null state together with a selection is enough to store the prefix
            // code.
            if (CurrCRUDState != null && (CurrCRUDState == "Updated" || cbcPreFix.SelectedItem != null))
            {
                var item = (this.cbcPreFix.SelectedItem as tblld);

                if (item != null)
                    _loPrefixCode = item.Str2;
            }
        }

        /// <summary>
        /// Both this popup handler and the selection handler below rebuild the category list from
        /// the combo's displayed Text, not its value. The text must therefore read "FI" or "NFE"
        /// for any categories to appear.
        /// </summary>
        private void cbcNonIndFIIFlag_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                GetNonIndFIICategory(cbcNonIndFIIFlag.Text);
            }
        }

        private void cbcNonIndFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                GetNonIndFIICategory(cbcNonIndFIIFlag.Text);
            }
        }

        /// <summary>
        /// Both entity type handlers pass Str2 of the selected tblld item, not the displayed text,
        /// to GetNonIndEntityCategory. No selection leaves the category list as it was.
        /// </summary>
        private void cbcNonIndEntityType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                var item = (this.cbcNonIndEntityType.SelectedItem as tblld);

                if (item != null)
                {
                    string flag = item.Str2;
                    GetNonIndEntityCategory(flag);
                }
            }
        }

        private void cbcNonIndEntityType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                var item = (this.cbcNonIndEntityType.SelectedItem as tblld);

                if (item != null)
                {
                    string flag = item.Str2;
                    GetNonIndEntityCategory(flag);
                }
            }
        }

        /// <summary>
        /// Fills cbcNonIndFIICategory with the categories for the given flag and unlocks it. "FI"
        /// gives three entries and "NFE" gives five. Any other value, such as an empty string,
        /// gives an empty list, which still replaces the old items and leaves the editor editable
        /// with nothing to pick.
        /// </summary>
        private void GetNonIndFIICategory(string FlagValue)
        {

            // This repeats the callers' state check, so a direct call made outside "Updated" does
            // nothing.
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                List<NonIndFatcaDetailsSC> subItems = new List<NonIndFatcaDetailsSC>();
                if (FlagValue == "FI")
                {
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Investment Entity" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Other Investment Entity" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Non Investment Entity" });
                }

                if (FlagValue == "NFE")
                {
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Publicly Traded Corporation" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Government Entity or Central Bank" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "International Organisation" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Active NFE" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndFIICategory = "Passive NFE" });
                }

                // DisplayMember and ValueMember name the same property, so the stored value is the
                // same text the user sees, for example "Active NFE".
                cbcNonIndFIICategory.ItemsSource = subItems;
                cbcNonIndFIICategory.DisplayMember = "cNonIndFIICategory";
                cbcNonIndFIICategory.ValueMember = "cNonIndFIICategory";
                cbcNonIndFIICategory.IsReadOnly = false;
                // Setting the local variable to null does not clear the list; ItemsSource still
                // holds it.
                subItems = null;
            }
        }

        /// <summary>
        /// Fills cbcNonIndEntCategory for the given flag and unlocks it. "FFI" gives five entries
        /// and "NFFI" gives eight. Any other value gives an empty list that replaces the old items.
        /// </summary>
        private void GetNonIndEntityCategory(string FlagValue)
        {
            if(CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                List<NonIndFatcaDetailsSC> subItems = new List<NonIndFatcaDetailsSC>();
                if (FlagValue == "FFI")
                {
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Participating Foreign Financial Institution (FFI)" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Reporting Model 1 FFI" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Reporting Model 2 FFI" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Non participating FFI" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Other FFI" });
                }

                if (FlagValue == "NFFI")
                {
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Active Business" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Publicly Traded Corporation" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Affiliate of a Publicly Traded Corporation" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Holding Companies and Treasury Centers of Corporate Groups" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Public Sector Entity" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Charity or Non-Profit Organisation" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Passive Entity" });
                    subItems.Add(new NonIndFatcaDetailsSC() { cNonIndEntityCat = "Other Non Financial Entities" });
                }

                // As with the list above, display and value both use cNonIndEntityCat, so the
                // chosen label itself becomes the value.
                cbcNonIndEntCategory.ItemsSource = subItems;
                cbcNonIndEntCategory.DisplayMember = "cNonIndEntityCat";
                cbcNonIndEntCategory.ValueMember = "cNonIndEntityCat";
                cbcNonIndEntCategory.IsReadOnly = false;
                subItems = null;
                
            }
        }

        /// <summary>
        /// Stores Cresdstatuscode of the selected getResidenceStatusSC item as CresdstatuscodeFH.
        /// CentralKycDetailContext is not null-checked here, so it must already be set when a
        /// selection arrives in the "Updated" state.
        /// </summary>
        private void leResiStatusFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leResidenceStatus = sender as LookUpEdit;

                if (_leResidenceStatus.SelectedItem != null)
                {
                    CentralKycDetailContext.CresdstatuscodeFH = (_leResidenceStatus.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                }
            }
        }

        /// <summary>
        /// Writes the same field from the popup's edit value. A null value leaves it unchanged and
        /// a blank value stores string.Empty. Because both handlers write CresdstatuscodeFH, the
        /// later event decides what is kept.
        /// </summary>
        private void leResiStatusFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CresdstatuscodeFH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        /// <summary>
        /// Same popup pattern for CoccupationcodeFH, paired with the selection handler below, which
        /// writes the same field from getKraOccupationSC.
        /// </summary>
        private void leOccupationFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CoccupationcodeFH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        /// <summary>
        /// Stores Coccupationcode of the selected item. As with residence status, the context is
        /// used without a null check.
        /// </summary>
        private void leOccupationFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leOccupation = sender as LookUpEdit;

                if (_leOccupation.SelectedItem != null)
                {
                    CentralKycDetailContext.CoccupationcodeFH = (_leOccupation.SelectedItem as getKraOccupationSC).Coccupationcode;
                }
            }
        }

        /// <summary>
        /// The account type code comes from ReturnAccountTypeHolder, given the combo's displayed
        /// Text rather than its selected item.
        /// </summary>
        private void cbcAccountTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
               if (CentralKycDetailContext != null)
               {
                    ComboBoxSource _AccountHolderType = _static.AccountTypeHolder;
                    CentralKycDetailContext.CAccountTypecodeFH = ReturnAccountTypeHolder(cbcAccountTypeFH.Text);
               }
            }
        }

        /// <summary>
        /// Same text-based pattern, with ReturnNumFatherSpouseCode producing CFatherSpousecodeFH
        /// from the displayed text.
        /// </summary>
        private void cbcFatherSpouseFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _FatherSpouse = _static.FatherSpouseFlag;

                    CentralKycDetailContext.CFatherSpousecodeFH = ReturnNumFatherSpouseCode(cbcFatherSpouseFH.Text);
                }
            }
        }

        /// <summary>
        /// Unlike the handlers around it, this one takes the prefix from the selected
        /// ComboBoxData's CValueMember, not from the displayed text.
        /// </summary>
        private void cbcPreFixFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _FatherSpousePrefix = _static.FatherSpousePrefix;

                    if (this.cbcPreFixFH.SelectedItem != null)
                    {
                        string _cPrefix = (this.cbcPreFixFH.SelectedItem as ComboBoxData).CValueMember;
                        CentralKycDetailContext.CPreFixFH = _cPrefix;
                    }
                }
            }
        }

        /// <summary>
        /// Passes the displayed text through ReturnAddressCode and stores the result as
        /// cPerAddressTypecodeFH.
        /// </summary>
        private void cbcPerAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _AddressType = _static.AddressType;

                    CentralKycDetailContext.cPerAddressTypecodeFH = ReturnAddressCode(cbcPerAddressTypeFH.Text);
                }
            }
        }

        /// <summary>
        /// Same as above for cCorAddressTypecodeFH; both address combos share ReturnAddressCode.
        /// </summary>
        private void cbcCorAddressTypeFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _AddressType = _static.AddressType;

                    CentralKycDetailContext.cCorAddressTypecodeFH = ReturnAddressCode(cbcCorAddressTypeFH.Text);
                }
            }
        }

        /// <summary>
        /// The document submission handlers follow the residence status pair. The popup writes
        /// EditValue as a string, the selection writes Cdocsubmissioncode, and the later event
        /// wins.
        /// </summary>
        private void leDocSubmissionFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CdocsubmissioncodeFH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        private void leDocSubmissionFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leDocSubmission = sender as LookUpEdit;

                if (_leDocSubmission.SelectedItem != null)
                {
                    CentralKycDetailContext.CdocsubmissioncodeFH = (_leDocSubmission.SelectedItem as getKraDocSubmissionSC).Cdocsubmissioncode;
                }
            }
        }

        /// <summary>
        /// This is the only popup handler that also checks CentralKycDetailContext for null before
        /// writing CCoraddressproofcodeFH; the selection handler below does not.
        /// </summary>
        private void leCorrAddressProofFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null && e.EditValue != null)
                {
                    CentralKycDetailContext.CCoraddressproofcodeFH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        private void leCorrAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leCorrAddressProof = sender as LookUpEdit;

                if (_leCorrAddressProof.SelectedItem != null)
                {
                    CentralKycDetailContext.CCoraddressproofcodeFH = (_leCorrAddressProof.SelectedItem as getKraCorAddressProofSC).CCoraddressproofcode;
                }
            }
        }

        /// <summary>
        /// Address proof pair for CaddressproofcodeFH, with the same split between the popup's edit
        /// value and the Caddressproofcode of the getKraAddressProofSC item.
        /// </summary>
        private void leAddressProofFH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CaddressproofcodeFH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        private void leAddressProofFH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leAddressProof = sender as LookUpEdit;

                if (_leAddressProof.SelectedItem != null)
                {
                    CentralKycDetailContext.CaddressproofcodeFH = (_leAddressProof.SelectedItem as getKraAddressProofSC).Caddressproofcode;
                }
            }
        }

        /// <summary>
        /// From here on, the handlers mirror the FH ones above, writing the SH fields of
        /// CentralKycDetailContext with the same null and blank handling.
        /// </summary>
        private void leResiStatusSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CresdstatuscodeSH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        /// <summary>
        /// Writes CresdstatuscodeSH from the selected item; together with the popup handler above,
        /// the later event sets the value.
        /// </summary>
        private void leResiStatusSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leResidenceStatus = sender as LookUpEdit;

                if (_leResidenceStatus.SelectedItem != null)
                {
                    CentralKycDetailContext.CresdstatuscodeSH = (_leResidenceStatus.SelectedItem as getResidenceStatusSC).Cresdstatuscode;
                }
            }
        }

        /// <summary>
        /// A null edit value keeps CoccupationcodeSH, and a whitespace-only value clears it to
        /// string.Empty.
        /// </summary>
        private void leOccupationSH_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (e.EditValue != null)
                {
                    CentralKycDetailContext.CoccupationcodeSH = !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)) ? Convert.ToString(e.EditValue) : string.Empty;
                }
            }
        }

        /// <summary>
        /// Writes CoccupationcodeSH from the selected getKraOccupationSC item, without a context
        /// null check.
        /// </summary>
        private void leOccupationSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                LookUpEdit _leOccupation = sender as LookUpEdit;

                if (_leOccupation.SelectedItem != null)
                {
                    CentralKycDetailContext.CoccupationcodeSH = (_leOccupation.SelectedItem as getKraOccupationSC).Coccupationcode;
                }
            }
        }

        /// <summary>
        /// Text-based mapping through ReturnAccountTypeHolder into CAccountTypecodeSH.
        /// </summary>
        private void cbcAccountTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _AccountHolderType = _static.AccountTypeHolder;
                    CentralKycDetailContext.CAccountTypecodeSH = ReturnAccountTypeHolder(cbcAccountTypeSH.Text);
                }
            }
        }

        /// <summary>
        /// Text-based mapping through ReturnNumFatherSpouseCode into CFatherSpousecodeSH.
        /// </summary>
        private void cbcFatherSpouseSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _FatherSpouse = _static.FatherSpouseFlag;

                    CentralKycDetailContext.CFatherSpousecodeSH = ReturnNumFatherSpouseCode(cbcFatherSpouseSH.Text);
                }
            }
        }

        /// <summary>
        /// Reads CValueMember of the selected ComboBoxData into CPreFixSH; with no selection, the
        /// old prefix stays.
        /// </summary>
        private void cbcPreFixSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _FatherSpousePrefix = _static.FatherSpousePrefix;

                    if (this.cbcPreFixSH.SelectedItem != null)
                    {
                        string _cPrefix = (this.cbcPreFixSH.SelectedItem as ComboBoxData).CValueMember;
                        CentralKycDetailContext.CPreFixSH = _cPrefix;
                    }
                }
            }
        }

        /// <summary>
        /// Maps the displayed text through ReturnAddressCode into cPerAddressTypecodeSH.
        /// </summary>
        private void cbcPerAddressTypeSH_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null && CurrCRUDState == "Updated")
            {
                if (CentralKycDetailContext != null)
                {
                    ComboBoxSource _AddressType = _static.AddressType;

                    CentralKycDetailContext.cPerAddressTypecodeSH = ReturnAddressCode(cbcPerAddressTypeSH.Text);
                }
            }
        }
    }
}
