using AppControls;
using Model;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Text.RegularExpressions;

namespace FenraTo.QueryData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for ControlStatement.xaml
    /// </summary>
    public partial class ControlStatement : BaseControl
    {
        #region SubQuerySelectedIndexChange

        /// <summary>
        /// Rebinds both code lookups whenever the criterion changes, so the start and end choices
        /// always come from the same collection. The start and end texts are cleared first, which
        /// means a switch never leaves codes from the previous criterion in either box.
        /// </summary>
        private void cboSubQueryCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                SubQueryPanel.Header = string.Format("Sub Query Criteria for {0}", cboSubQueryCriteria.SelectedItem);
                leStartCode.Text = "";
                leEndCode.Text = "";

                // Each branch compares the trimmed text of the selected item against a fixed
                // label, case-sensitively. A label matching none of the six leaves both
                // ItemsSource values as they were, with only the texts cleared.
                if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Family" )
                {
                    // Only the Family branch tests for null. When _Familycode is null, both
                    // lookups are given a null source instead of a sorted sequence.
                    if (_Familycode != null)
                    {
                        // Each lookup gets its own OrderBy sequence. LINQ defers the sort until
                        // the lookup enumerates it, and it then orders the collection's contents
                        // by FIBSACCT as they are at that time.
                        leStartCode.ItemsSource = _Familycode.OrderBy(f => f.FIBSACCT);
                        leEndCode.ItemsSource = _Familycode.OrderBy(f => f.FIBSACCT);
                    }
                    else
                    {
                        leStartCode.ItemsSource = _Familycode;
                        leEndCode.ItemsSource = _Familycode;
                    }
                }

                else if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Sub Group")
                {
                    // Same binding as Family for the Sub Group codes, without the null test.
                    leStartCode.ItemsSource = _SubFamilycode.OrderBy(f => f.FIBSACCT);
                    leEndCode.ItemsSource = _SubFamilycode.OrderBy(f => f.FIBSACCT);
                }

                else if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Team Leader")
                {
                    leStartCode.ItemsSource = _TeamLeadercode.OrderBy(f => f.FIBSACCT);
                    leEndCode.ItemsSource = _TeamLeadercode.OrderBy(f => f.FIBSACCT);
                 }

                else if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Introducer")
                {
                    leStartCode.ItemsSource = _Introducercode.OrderBy(f => f.FIBSACCT);
                    leEndCode.ItemsSource = _Introducercode.OrderBy(f => f.FIBSACCT);
                }

                else if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Relationship Manager")
                {
                    leStartCode.ItemsSource = _Relationshipcode.OrderBy(f => f.FIBSACCT);
                    leEndCode.ItemsSource = _Relationshipcode.OrderBy(f => f.FIBSACCT);
                }

                else if(cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Dealer")
                {
                    leStartCode.ItemsSource = _Dealercode.OrderBy(f => f.FIBSACCT);
                    leEndCode.ItemsSource = _Dealercode.OrderBy(f => f.FIBSACCT);
                }

                else
                    return;                                             
                
            }
            catch (Exception ex)
            {
                // Logs the message, stack trace and handler name and swallows the exception, so
                // the screen stays usable after a failed rebind.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        

        
        #endregion


        #region SubQuery_PopupClosed

        /// <summary>
        /// Fills the end lookup's text when its popup closes. Unlike the start lookup, it accepts
        /// any number of marked records and joins their codes with commas. It reads selections from
        /// the same collection that cboSubQueryCriteria_SelectedIndexChanged bound for the current
        /// criterion.
        /// </summary>
        private void leEndCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {

                // SelectedItem is tested for null before ToString is called. With no criterion
                // selected, none of the branches run and the text is left unchanged.
                if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Family")
                {
                    // The filter is evaluated when the loop runs, so it sees the NSelect flags as
                    // they stand when the popup closes. Codes come out in the collection's own
                    // order, not the FIBSACCT order shown in the lookup.
                    var selectedFamilyRecords = _Familycode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedFamilyRecords)
                    {
                        // Builds the list with a trailing comma. For example, marked codes A01 and
                        // B02 give "A01,B02,", which the Substring below cuts to "A01,B02".
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    // The length is non-zero only when at least one record is marked. Removing one
                    // character drops just the final comma.
                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        // With nothing marked, the popup is closed and the first record's code in
                        // collection order becomes the default. First throws on an empty
                        // collection, and that exception lands in the catch below. Setting Handled
                        // marks the close event as dealt with here.
                        leEndCode.ClosePopup();
                        leEndCode.Text = _Familycode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Sub Group")
                {
                    // Sub Group repeats the Family steps against _SubFamilycode. The remaining
                    // branches do the same for their own collections.
                    var selectedSubGroupRecords = _SubFamilycode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedSubGroupRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leEndCode.ClosePopup();
                        leEndCode.Text = _SubFamilycode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Team Leader")
                {
                    var selectedTeamLeaderRecords = _TeamLeadercode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedTeamLeaderRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leEndCode.ClosePopup();
                        leEndCode.Text = _TeamLeadercode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Introducer")
                {
                    var selectedIntroducerRecords = _Introducercode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedIntroducerRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leEndCode.ClosePopup();
                        leEndCode.Text = _Introducercode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Relationship Manager")
                {
                    var selectedRelationshipRecords = _Relationshipcode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedRelationshipRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leEndCode.ClosePopup();
                        leEndCode.Text = _Relationshipcode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Dealer")
                {
                    var selectedDealerRecords = _Dealercode.Where(item => item.NSelect == true);

                    string lcOwnCode = "";

                    foreach (var value in selectedDealerRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leEndCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leEndCode.ClosePopup();
                        leEndCode.Text = _Dealercode.First().OOWNCODE;
                        e.Handled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the start lookup's text when its popup closes. The steps match the end lookup,
        /// except that the start must be a single code, because btnSrchClientCnfm_Click compares it
        /// against the end text as one range bound.
        /// </summary>
        private void leStartCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Family")
                {
                    var selectedFamilyRecords = _Familycode.Where(item => item.NSelect == true);

                    // Count enumerates the filter once and the loop below enumerates it again. If
                    // more than one record is marked, the user is told, the start text is cleared
                    // and the handler returns, leaving the NSelect flags untouched.
                    if (selectedFamilyRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    // Past the count check, at most one code is collected, so the trimmed result
                    // is a single code with no comma.
                    foreach (var value in selectedFamilyRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        // With nothing marked, the start falls back to the first record's code, in
                        // the same way as the end lookup. An empty collection makes First throw,
                        // and the exception is logged below.
                        leStartCode.Text = _Familycode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Sub Group")
                {
                    var selectedSubGroupRecords = _SubFamilycode.Where(item => item.NSelect == true);

                    if (selectedSubGroupRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    foreach (var value in selectedSubGroupRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        leStartCode.Text = _SubFamilycode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }



                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Team Leader")
                {
                    var selectedTeamLeaderRecords = _TeamLeadercode.Where(item => item.NSelect == true);

                    if (selectedTeamLeaderRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    foreach (var value in selectedTeamLeaderRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        leStartCode.Text = _TeamLeadercode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Introducer")
                {
                    var selectedIntroducerRecords = _Introducercode.Where(item => item.NSelect == true);

                    if (selectedIntroducerRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    foreach (var value in selectedIntroducerRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        leStartCode.Text = _Introducercode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Relationship Manager")
                {
                    var selectedRelationshipRecords = _Relationshipcode.Where(item => item.NSelect == true);

                    if (selectedRelationshipRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    foreach (var value in selectedRelationshipRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        leStartCode.Text = _Relationshipcode.First().OOWNCODE;
                        e.Handled = true;
                    }

                }

                else if (cboSubQueryCriteria.SelectedItem != null && cboSubQueryCriteria.SelectedItem.ToString().Trim() == "Dealer")
                {
                    var selectedDealerRecords = _Dealercode.Where(item => item.NSelect == true);

                    if (selectedDealerRecords.Count() > 1)
                    {
                        MessageHelper.Show("Select Only One Start Code");
                        leStartCode.Text = "";
                        return;
                    }

                    string lcOwnCode = "";

                    foreach (var value in selectedDealerRecords)
                    {
                        lcOwnCode = lcOwnCode + value.OOWNCODE + ",";
                    }

                    if (lcOwnCode.Length > 0)
                    {
                        leStartCode.Text = lcOwnCode.Substring(0, lcOwnCode.Length - 1);
                    }
                    else
                    {
                        leStartCode.ClosePopup();
                        leStartCode.Text = _Dealercode.First().OOWNCODE;
                        e.Handled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        /// <summary>
        /// Takes no event arguments, so it runs when called by another handler. It validates the
        /// advanced selection, fills the filter fields and hides WndAdvSelection1 only if every
        /// check passes.
        /// </summary>
        private void btnSrchClientCnfm_Click()
        {
            try
            {
                string lcEmptyFilter = "";

                // Only the first empty input is reported, checked in the order Zone, Region,
                // Branch, Firm. An input disabled by its "entire" checkbox is skipped even when
                // empty.
                if (cbcZone.Text == "" && cbcZone.IsEnabled == true)
                    lcEmptyFilter = "Zone";

                else if (leRegion.Text == "" && leRegion.IsEnabled == true)
                    lcEmptyFilter = "Region";

                else if (leBranch.Text == "" && leBranch.IsEnabled == true)
                    lcEmptyFilter = "Branch";

                else if (cbcFirm.Text == "" && cbcFirm.IsEnabled == true)
                    lcEmptyFilter = "Firm";

                if (lcEmptyFilter != "")
                {
                    ErrorWindow.Result result = MessageHelper.Show("Please Select " + lcEmptyFilter);
                    // BeginInvoke queues the focus change on the dispatcher so it runs after the
                    // current handler returns. Focus goes to cbcFirm whichever filter was
                    // reported.
                    Dispatcher.BeginInvoke(new Action(() =>
                                            {
                                                cbcFirm.Focus();
                                            }));
                    return;
                }

                // An "entire" flag of true sets the matching ln* field to 1 and clears its text
                // filter. False sets the field to 0 and copies the control's text.
                if (IsEntireZone == true)
                {
                    lnEntireZone = 1;
                    lcZoneFilter = "";
                }
                else if (IsEntireZone == false)
                {
                    lnEntireZone = 0;
                    lcZoneFilter = cbcZone.Text;
                }

                if (IsEntireRegion == true)
                {
                    lnEntireRegion = 1;
                    lcRegionFilter = "";
                }
                else if (IsEntireRegion == false)
                {
                    lnEntireRegion = 0;
                    lcRegionFilter = leRegion.Text;
                }

                if (IsEntireBranch == true)
                {
                    lnEntireBranch = 1;
                    lcBranchFilter = "";
                }
                else if (IsEntireBranch == false)
                {
                    lnEntireBranch = 0;
                    lcBranchFilter = leBranch.Text;
                }

                // IsEntireCompany feeds lnIgnoreFirmNumber rather than a field named after the
                // company.
                if (IsEntireCompany == true)
                {
                    lnIgnoreFirmNumber = 1;
                    lcFirmFilter = "";
                }
                else if (IsEntireCompany == false)
                {
                    lnIgnoreFirmNumber = 0;
                    lcFirmFilter = cbcFirm.Text;
                }
                               
                // CompareTo uses the current culture's string ordering on the whole texts,
                // including any comma list in the end box. For example, start "A05" against end
                // "A01,B02" differs at the third character, 5 against 1, so the result is positive
                // and the range is rejected. A filled start with an empty end also compares as
                // greater and is rejected here.
                int collVal = leStartCode.Text.ToString().CompareTo(leEndCode.Text);
                if (collVal > 0)
                {
                    MessageHelper.Show("Start Code Cannot be Greater than End Code");
                    Dispatcher.BeginInvoke(new Action(() =>
                                          {
                                              cbcFirm.Focus();
                                          }));
                    return;
                }

                // An empty start compares below any non-empty end, so it passes the check above.
                // This check catches that case separately. When both texts are empty, both checks
                // pass.
                if (leStartCode.Text.ToString().Trim() == string.Empty && leEndCode.Text.ToString().Trim() != string.Empty)
                {
                    MessageHelper.Show("Start Code Cannot be Left Empty");
                    Dispatcher.BeginInvoke(new Action(() =>
                                         {
                                             cbcFirm.Focus();
                                         }));
                    return;
                }

                WndAdvSelection1.Hide();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Disables the branch lookup so the empty-Branch check skips it. IsEntireBranch then makes
        /// btnSrchClientCnfm_Click set lnEntireBranch to 1 with an empty branch filter.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
            IsEntireBranch = true;
        }

        /// <summary>
        /// Re-enables the branch lookup and clears the flag. From then on an empty branch text
        /// blocks confirmation, and its text becomes lcBranchFilter.
        /// </summary>
        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = true;
            IsEntireBranch = false;
        }

        /// <summary>
        /// Also selects every zone item while the combo is disabled. The zone text the user sees
        /// then reflects the whole set, although lcZoneFilter is left empty.
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = false;
            IsEntireZone = true;
            cbcZone.SelectAllItems();
        }

        /// <summary>
        /// The selection is cleared before the combo is re-enabled. The zone text is then empty, so
        /// confirmation asks for a zone until one is picked.
        /// </summary>
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcZone.UnselectAllItems();
            cbcZone.IsEnabled = true;
            IsEntireZone = false;
        }       
    }
}
