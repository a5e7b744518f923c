/*
 * Static helpers that respond to DevExpress combo and lookup editors when a selection changes or a
 * popup closes. They refill a lower-level editor from a master list: book types by exchange,
 * regions and branches by zone, branches by region, families by branch, and clients by family.
 * They also write the codes of the checked rows into the editor's text, joined by commas.
 * Selection is read mostly from the NSelect flag on each master row rather than from the editor's
 * own selection. Most methods catch every exception and only write it to the error log, so the
 * editors stay as far as the code got.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;

namespace FenraTo
{
    /// <summary>
    /// Holds no state: callers pass the editors and master lists on every call, so each method
    /// works only on what it is given.
    /// </summary>
    public class DataSelection
    {
        public static void cbcFirmSelectedValue( ComboBoxEdit cbcFirm, ComboBoxEdit cbcZone,
                                               ComboBoxEdit cbcProduct, ComboBoxEdit cbcExchange, List<GetZonalMaster> _ZonalMaster, List<GetProductMaster> _ProductMaster, List<getExchangemaster> _ExchangeMaster)
        {
        }

        #region scrip
        /// <summary>
        /// Runs only when the editor reports a selection, but builds its text from the rows of
        /// _Scrip whose NSelect flag is set, not from SelectedItems.
        /// </summary>
        public static void leScripCodePopupclosed(LookUpEdit leScrip, List<instsumscriplist> _Scrip)
        {
            try
            {
                #region Select Multiple items
                if (leScrip.SelectedItems != null && leScrip.SelectedItems.Count > 0)
                {
                    // Scrip rows use a numeric NSelect compared with 1, while the other masters in
                    // this class use a bool flag.
                    var SelectedScrip = _Scrip.Where(item => item.NSelect == 1);
                    string SelectedScripCOde = "";

                    // Keeps the bound list so the fallback branch can rebind it after the source
                    // is replaced by an empty string.
                    var _DataSource = leScrip.ItemsSource as List<instsumscriplist>;
                    leScrip.ItemsSource = "";

                    foreach (var Scrip in SelectedScrip)
                    {
                        // Each code gets a trailing comma; with checked codes A and B the string
                        // is "A,B," and the Substring below trims it to "A,B".
                        SelectedScripCOde += Scrip.SCRIPCODE + ",";
                    }
                    if (SelectedScripCOde.Length > 0)
                    {
                        leScrip.Text = SelectedScripCOde.Substring(0, SelectedScripCOde.Length - 1);
                    }
                    else
                    {
                        // No row is flagged: the popup is closed, the saved list is rebound and
                        // the first row's code is shown. An empty or non-list source throws here,
                        // and the catch below logs it.
                        leScrip.ClosePopup();
                        leScrip.ItemsSource = _DataSource;
                        leScrip.Text = _DataSource.ElementAt(0).SCRIPCODE;

                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                // Logs the message, the stack trace and this method's name; the exception is not
                // rethrown, so the caller is not told of the failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ExchtoBookType


        /// <summary>
        /// Rebinds the book type combo to the book types whose Code matches the CODE of any
        /// selected exchange, after removing duplicates and sorting; with no exchange selected it
        /// clears the combo and asks for one.
        /// </summary>
        public static void cbcExchangeSelectedValue(ComboBoxEdit cbcExchange, ComboBoxEdit cbcBookType, List<Booktype> _BookType)
        {
            try
            {
                #region Select Multiple items
                if (cbcExchange.SelectedItems != null && cbcExchange.SelectedItems.Count > 0)
                {
                    var _SelectedExchBT = new List<Booktype>();

                    for (int ltCount = 0; ltCount <= cbcExchange.SelectedItems.Count - 1; ltCount++)
                    {
                        // Every selected item must be a getExchangemaster; any other type throws
                        // InvalidCastException, which is logged by the catch below.
                        var _cbcExchangeSelectedItem = (getExchangemaster)cbcExchange.SelectedItems[ltCount];
                        // Distinct here uses Booktype's default equality, which compares
                        // references unless the type overrides Equals.
                        _SelectedExchBT.AddRange(_BookType.Where(obj => obj.Code == _cbcExchangeSelectedItem.CODE).ToList().Distinct());
                    }

                    // Keeps the first row for each BookType name, then orders them by name.
                    // Example: if selected exchanges X and Y both carry book type "N", two rows
                    // are collected and one remains.
                    var disctinctBookType = _SelectedExchBT.GroupBy(p => p.BookType)
                                                            .Select(g => g.First()).OrderBy(s=>s.BookType).ToList();

                    cbcBookType.ItemsSource = disctinctBookType;
                    // Text comes from the first row collected before grouping and sorting;
                    // SelectedIndex 0 then selects the first entry of the sorted list.
                    if (_SelectedExchBT.Count > 0)
                    {
                        cbcBookType.Text = _SelectedExchBT.Count == 0 ? "" : _SelectedExchBT.FirstOrDefault().BookType;
                        cbcBookType.SelectedIndex = 0;
                    }
                    else
                    {
                        // The combo is already bound to the empty list at this point; the user is
                        // told and focus goes back to the exchange combo.
                        MessageHelper.Show("Data not found for selected Exchange", "Message", cbcExchange);
                        cbcExchange.Focus();
                    }
                }
                else
                {
                    // With no exchange selected, the book type source is set to null rather than
                    // an empty list.
                    MessageHelper.Show("Exchange Cannot be left empty", "Message", cbcExchange);
                    cbcBookType.ItemsSource = null;
                    cbcExchange.Focus();
                }
                #endregion

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Branch

        /// <summary>
        /// Reads the checked regions from NSelect, binds the branch editor to the branches whose
        /// CROCODE matches any of them, and writes the joined region codes into the region editor.
        /// </summary>
        public static void leRegionPopupClosed(LookUpEdit leBranch, LookUpEdit leRegion, List<GetBranchMaster> _BranchCode, List<GetRegionMaster> _RegionCode)
        {
            try
            {
                var SelectedRegion = _RegionCode.Where(item => item.NSelect);

                if (SelectedRegion != null && SelectedRegion.ToList().Count() > 0)
                {
                    var SelectedRegionCode = "";
                    List<GetBranchMaster> _SelectedBranchDetails = new List<GetBranchMaster>();
                    foreach (var _leRegionSelectedItem in SelectedRegion)
                    {
                        // The branch source is reset and rebound on every pass with the growing
                        // list, so after the loop it holds the branches of all checked regions,
                        // sorted by BRANCHNAME.
                        leBranch.ItemsSource = "";
                        _SelectedBranchDetails.AddRange(_BranchCode.Where(obj => obj.CROCODE == _leRegionSelectedItem.CROCODE).ToList());

                        List<GetBranchMaster> _sortedBranchDetails = _SelectedBranchDetails.OrderBy(GetBranchMaster => GetBranchMaster.BRANCHNAME).ToList();

                        leBranch.ItemsSource = _sortedBranchDetails;
                        // Shows the first branch code of the sorted list, or an empty string when
                        // no branch matches yet.
                        leBranch.Text = _SelectedBranchDetails.Count == 0 ? "" : _sortedBranchDetails.First().BRANCHCODE;
                        SelectedRegionCode += _leRegionSelectedItem.CROCODE + ",";
                    }
                    if (SelectedRegionCode.Length > 0)
                    {
                        leRegion.Text = SelectedRegionCode.Substring(0, SelectedRegionCode.Length - 1);
                    }
                    else
                    {
                        // When the branch source is null, the user is told, the region text is
                        // reset to the first master region's code, and the rebuild below is
                        // skipped.
                        if (leBranch.ItemsSource == null)
                        {
                            MessageHelper.Show("No Branch Selected for the selected Region", "Message", leRegion);
                            leRegion.Text = _RegionCode.FirstOrDefault().CROCODE;

                            return;
                        }
                        // Fallback that rebuilds branches from every region in the region editor's
                        // source and shows the first master region code.
                        leRegion.ClosePopup();
                        var selectedCode = leRegion.ItemsSource;
                        List<GetBranchMaster> selected = new List<GetBranchMaster>();
                        // The as cast gives null when the source is not an IEnumerable of
                        // GetRegionMaster, and the foreach then throws, which is logged below.
                        foreach (var SelectedRegion1 in selectedCode as IEnumerable<GetRegionMaster>)
                        {
                            var _leRegionSelectedItem = SelectedRegion1;

                            selected.AddRange(_BranchCode.Where(obj => obj.CROCODE == _leRegionSelectedItem.CROCODE).ToList());

                            List<GetBranchMaster> _sortedBranchDetails = selected.OrderBy(GetBranchMaster => GetBranchMaster.BRANCHNAME).ToList();

                            leBranch.ItemsSource = _sortedBranchDetails;
                            leBranch.Text = selected.Count == 0 ? "" : _sortedBranchDetails.First().BRANCHCODE;
                        }
                        leRegion.Text = _RegionCode.First().CROCODE;
                       
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Region
        /// <summary>
        /// Region-only variant: clears every region's NSelect flag, then binds the region editor to
        /// the regions whose CZOCODE matches any selected zone, sorted by CRONAME. It has no try
        /// block, so exceptions reach the caller.
        /// </summary>
        public static void cbcZoneSelectedValue(ComboBoxEdit cbcZone, LookUpEdit leRegion, List<GetRegionMaster> _Region, List<GetZonalMaster> _Zone)
        {
            if ((cbcZone).SelectedItems != null && cbcZone.SelectedItems.Count > 0)
            {
                var checkedregion = _Region.Where(item => item.NSelect);
                // Clearing the flags before rebinding stops regions checked under the previous
                // zone choice from feeding later region or branch handlers.
                foreach (var _checkedregion in checkedregion) _checkedregion.NSelect = false;

                leRegion.ItemsSource = "";

                List<GetRegionMaster> _SelectedRegionDetails = new List<GetRegionMaster>();
                List<GetBranchMaster> _SelectedBranchDetails = new List<GetBranchMaster>();

                for (int ltCount = 0; ltCount <= cbcZone.SelectedItems.Count - 1; ltCount++)
                {
                    var cbcbrVal = Convert.ToString(cbcZone.GetDisplayValue(ltCount));
                    var _cbcZoneSelectedItem = (GetZonalMaster)cbcZone.SelectedItems[ltCount];
                    // Example: with zones Z1 and Z2 selected, the regions of Z1 are added first
                    // and then those of Z2; the sort below mixes them by CRONAME.
                    _SelectedRegionDetails.AddRange(_Region.Where(obj => obj.CZOCODE == _cbcZoneSelectedItem.CZOCODE).ToList());

                }

                // Text is emptied first, so when no region matches the editor ends with an empty
                // source and no text.
                leRegion.Text = string.Empty;
                if (_SelectedRegionDetails.Count > 0 || _SelectedBranchDetails.Count > 0)
                {
                    List<GetRegionMaster> _sortedRegionDetails = _SelectedRegionDetails.OrderBy(GetRegionMaster => GetRegionMaster.CRONAME).ToList();
                    leRegion.ItemsSource = _sortedRegionDetails;
                    // Shows the CROCODE of the first region in name order.
                    leRegion.Text = _sortedRegionDetails.First().CROCODE;

                    List<GetBranchMaster> _sortedBranchDetails = _SelectedBranchDetails.OrderBy(GetBranchMaster => GetBranchMaster.BRANCHNAME).ToList();
                }
            }
        }

        /// <summary>
        /// Same as the region-only variant, but it also binds the branch editor to the branches
        /// whose CZOCODE matches any selected zone, sorted by BRANCHNAME.
        /// </summary>
        public static void cbcZoneSelectedValue(ComboBoxEdit cbcZone, LookUpEdit leRegion, List<GetRegionMaster> _Region, List<GetBranchMaster> _Branchcode,
                                                LookUpEdit leBranch, List<GetZonalMaster> _Zone)
        {
            try
            {
                if ((cbcZone).SelectedItems != null && cbcZone.SelectedItems.Count > 0)
                {
                    var checkedregion = _Region.Where(item => item.NSelect);
                    foreach (var _checkedregion in checkedregion) _checkedregion.NSelect = false;

                    // Both sources are cleared before filtering, and both texts are cleared below,
                    // so a zone choice that matches nothing leaves both editors empty.
                    leRegion.ItemsSource = "";
                    leBranch.ItemsSource = "";

                    List<GetRegionMaster> _SelectedRegionDetails = new List<GetRegionMaster>();
                    List<GetBranchMaster> _SelectedBranchDetails = new List<GetBranchMaster>();

                    for (int ltCount = 0; ltCount <= cbcZone.SelectedItems.Count - 1; ltCount++)
                    {
                        var cbcbrVal = Convert.ToString(cbcZone.GetDisplayValue(ltCount));
                        var _cbcZoneSelectedItem = (GetZonalMaster)cbcZone.SelectedItems[ltCount];
                        _SelectedRegionDetails.AddRange(_Region.Where(obj => obj.CZOCODE == _cbcZoneSelectedItem.CZOCODE).ToList());
                        // Branches are matched directly by zone here, not through the regions
                        // collected on the line above.
                        _SelectedBranchDetails.AddRange(_Branchcode.Where(branch => branch.CZOCODE == _cbcZoneSelectedItem.CZOCODE).ToList());
                    }

                    leRegion.Text = string.Empty;
                    leBranch.Text = string.Empty;
                    if (_SelectedRegionDetails.Count > 0 || _SelectedBranchDetails.Count > 0)
                    {
                        List<GetRegionMaster> _sortedRegionDetails = _SelectedRegionDetails.OrderBy(GetRegionMaster => GetRegionMaster.CRONAME).ToList();
                        leRegion.ItemsSource = _sortedRegionDetails;
                        leRegion.Text = _sortedRegionDetails.First().CROCODE;
                        List<GetBranchMaster> _sortedBranchDetails = _SelectedBranchDetails.OrderBy(GetBranchMaster => GetBranchMaster.BRANCHNAME).ToList();
                        leBranch.ItemsSource = _sortedBranchDetails;
                        // The branch text is emptied when the zones match regions but no branches.
                        leBranch.Text = _SelectedBranchDetails.Count == 0 ? "" : _sortedBranchDetails.First().BRANCHCODE;
                    }
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Branch

        /// <summary>
        /// Writes the codes of the checked branches, joined by commas; with none checked it closes
        /// the popup and shows the first row of the bound list. It has no try block.
        /// </summary>
        public static void leBranchPopupClosed(LookUpEdit leBranch, LookUpEdit leRegion, List<GetBranchMaster> _BranchCode)
        {
            if (_BranchCode != null && _BranchCode.Where(x => x.NSelect == true).ToList().Count() > 0)
                leBranch.Text = String.Join(",", _BranchCode.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
            else
            {
                leBranch.ClosePopup();
                var selectedCode = leBranch.ItemsSource as List<GetBranchMaster>;
                // Gives an empty string when the source is not a List of GetBranchMaster or has no
                // rows.
                leBranch.Text = selectedCode != null && selectedCode.Count > 0 ? selectedCode.ElementAt(0).BRANCHCODE : string.Empty;
            }
        }

        /// <summary>
        /// Runs when the zone popup closes: if the region editor has a null source, it asks a
        /// Yes/No question, and Yes clears the region and branch text and returns focus to the zone
        /// combo.
        /// </summary>
        public static void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e, LookUpEdit leRegion, LookUpEdit leBranch, ComboBoxEdit cbcZone)
        {
            try
            {
                if (leRegion.ItemsSource == null)
                {
                    ErrorWindow.Result _RunAt = MessageHelper.Show("No Region Exist for the Selected Zone", "Error Window", MsgBoxBtnType.YesNo);
                    // On No, nothing is changed and the method simply ends.
                    if (_RunAt == ErrorWindow.Result.Yes)
                    {
                        leRegion.Text = "";
                        leBranch.Text = "";
                        cbcZone.Focus();
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Family Selection

        /// <summary>
        /// Joins the OOWNCODE of every family whose NSelect is set into the family text; it runs
        /// only when the editor reports selected items.
        /// </summary>
        public static void lefamilyPopupclosed(LookUpEdit leFamily, List<GetFamilyMaster> _Family, LookUpEdit leBranch, List<GetBranchMaster> _Branchcode)
        {
            try
            {
                #region Select Multiple items
                if (leFamily.SelectedItems != null && leFamily.SelectedItems.Count > 0)
                {
                    var SelectedFamily = _Family.Where(item => item.NSelect);
                    string SelectedFamilyCode = "";
                    foreach (var Family in SelectedFamily)
                    {
                        SelectedFamilyCode += Family.OOWNCODE + ",";
                    }
                    if (SelectedFamilyCode.Length > 0)
                    {
                        leFamily.Text = SelectedFamilyCode.Substring(0, SelectedFamilyCode.Length - 1);
                    }
                    else
                    {
                        // Fallback shows the first family of the bound list; a null or empty
                        // source throws and is logged.
                        leFamily.ClosePopup();
                        var _DataSource = leFamily.ItemsSource as List<GetFamilyMaster>;
                        leFamily.Text = _DataSource.ElementAt(0).OOWNCODE;
                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Family To Clien

        /// <summary>
        /// Writes the joined OOWNCODE of the checked clients into the client editor.
        /// </summary>
        public static void leClientPopupclosed(LookUpEdit leClient, List<getClientlisttable> _client)
        {
            try
            {
                List<getClientlisttable> _clientList = _client.Where(p => p.NSelect.Equals(true)).ToList();

                #region Select Multiple items
                // Runs when either the editor reports a selection or at least one client row is
                // flagged, so flagged rows alone are enough to update the text.
                if ((leClient.SelectedItems != null && leClient.SelectedItems.Count > 0) || ((_clientList != null && _clientList.Count > 0)))
                {
                    var SelectedClient = _client.Where(item => item.NSelect);
                    string SelectedClientCode = "";

                    // Saves the bound list before clearing the source, so the fallback can restore
                    // it.
                    var _DataSource = leClient.ItemsSource as List<getClientlisttable>;
                    leClient.ItemsSource = "";

                    foreach (var Client in SelectedClient)
                    {
                        SelectedClientCode += Client.OOWNCODE + ",";
                    }
                    if (SelectedClientCode.Length > 0)
                    {
                        leClient.Text = SelectedClientCode.Substring(0, SelectedClientCode.Length - 1);
                    }
                    else
                    {
                        leClient.ClosePopup();
                        leClient.ItemsSource = _DataSource;
                        leClient.Text = _DataSource.ElementAt(0).OOWNCODE;
                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Family to Client


        /// <summary>
        /// Cascades from family to client: binds the client editor to the clients whose FAMILY
        /// equals the OOWNCODE of any checked family, and writes the joined family codes into the
        /// family editor.
        /// </summary>
        public static void leFamilywithclientpopupclosed(LookUpEdit lefamily, LookUpEdit leClient, List<GetFamilyMaster> _family, List<getClientlisttable> _Client)
        {
            try
            {
                List<GetFamilyMaster> _FamilyList = new List<GetFamilyMaster>();
                // A null family list leaves an empty list here, so the guard below then depends
                // only on the editor's own selection.
                if (_family != null)
                    _FamilyList = _family.Where(p => p.NSelect.Equals(true)).ToList();

                #region Select Multiple items
                if ((lefamily.SelectedItems != null && _FamilyList != null) &&
                    (lefamily.SelectedItems.Count > 0 || _FamilyList.Count > 0))
                {
                    var SelectedFamily = _family.Where(item => item.NSelect);
                    string SelectedFamilyCode = "";

                    leClient.ItemsSource = "";
                    List<getClientlisttable> _clientDetails = new List<getClientlisttable>();

                    foreach (var SelectedFMyItem in SelectedFamily)
                    {
                        var _leFamilySelectedItem = SelectedFMyItem;
                        if (_Client != null)
                            _clientDetails.AddRange(_Client.Where(obj => obj.FAMILY == _leFamilySelectedItem.OOWNCODE).ToList().OrderBy(obj => obj.FIBSACCT).ToList());


                        // The client source is rebound only once the growing list has rows; until
                        // then it stays the empty string set above.
                        if (_clientDetails.Count != 0)
                        {
                            leClient.ItemsSource = _clientDetails;
                            leClient.Text = _clientDetails.Count > 0 ? _clientDetails.First().OOWNCODE : "";
                        }

                        SelectedFamilyCode += SelectedFMyItem.OOWNCODE + ",";
                    }

                    if (SelectedFamilyCode.Length > 0)
                    {
                        lefamily.Text = SelectedFamilyCode.Substring(0, SelectedFamilyCode.Length - 1);
                    }
                    else
                    {
                        // Fallback that gathers the clients of every family in the family editor's
                        // source and shows the first master family code.
                        lefamily.ClosePopup();
                        var selectedCode = lefamily.ItemsSource;
                        List<getClientlisttable> _clientDetails1 = new List<getClientlisttable>();

                        foreach (var SelectedFMyItem1 in selectedCode as IEnumerable<GetFamilyMaster>)
                        {
                            var _leFamilySelectedItem = SelectedFMyItem1;

                            if (_Client != null)
                                _clientDetails1.AddRange(_Client.Where(obj => obj.FAMILY == _leFamilySelectedItem.OOWNCODE).ToList().OrderBy(obj => obj.FIBSACCT).ToList());

                            leClient.ItemsSource = _clientDetails1;
                            leClient.Text = _clientDetails1.Count > 0 ? _clientDetails1.First().OOWNCODE : "";
                        }
                        // First throws on an empty family list; that exception is logged by the
                        // catch below.
                        lefamily.Text = _family.First().OOWNCODE;
                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        #endregion

        #region Branch



        /// <summary>
        /// Cascades from branch to family: binds the family editor to the families whose BRCODE
        /// equals the BRANCHCODE of any checked branch, and writes the joined branch codes into the
        /// branch editor.
        /// </summary>
        public static void leBranchwithFamPopupClosed(LookUpEdit leBranchCode, LookUpEdit leFamilyCode, List<GetBranchMaster> _BranchCode, List<GetFamilyMaster> _Familycode)
        {
            try
            {
                var _BrachList = _BranchCode.Where(p => p.NSelect.Equals(true)).ToList();

                #region Select Multiple items
                // Passes when the editor reports a selection or any branch row is flagged;
                // _BrachList is never null here, because ToList always returns a list.
                if ((leBranchCode.SelectedItems != null && _BrachList != null) &&
                     (leBranchCode.SelectedItems.Count > 0 || _BrachList.Count > 0))
                {
                    var SelectedBranch = _BranchCode.Where(item => item.NSelect);
                    string SelectedBranchCode = "";

                    leFamilyCode.ItemsSource = "";
                    List<GetFamilyMaster> _FamilyDetails = new List<GetFamilyMaster>();

                    foreach (var SelectedBrItem in SelectedBranch)
                    {
                        var _leBranchSelectedItem = SelectedBrItem;
                        // BRCODE must not be null for any family row, since Equals is called on
                        // it; a null value throws and is logged.
                        _FamilyDetails.AddRange(
                        _Familycode.Where(
                            obj =>
                                obj.BRCODE.Equals(_leBranchSelectedItem.BRANCHCODE)).ToList());


                        SelectedBranchCode += SelectedBrItem.BRANCHCODE + ",";
                    }

                    if (SelectedBranchCode.Length > 0)
                    {
                        if (_FamilyDetails.Count != 0)
                        {
                            // The source is sorted by FIBSACCT across all checked branches, but
                            // the text takes the first family in collection order, which is the
                            // first match of the first checked branch.
                            leFamilyCode.ItemsSource = _FamilyDetails.ToList().OrderBy(p => p.FIBSACCT).ToList();
                            leFamilyCode.Text = _FamilyDetails.Count > 0 ? _FamilyDetails.First().OOWNCODE : "";

                        }

                        else
                        {
                            // With no matching family, only the text is cleared; the source stays
                            // the empty string set above.
                            leFamilyCode.Text = string.Empty;
                        }
                        leBranchCode.Text = SelectedBranchCode.Substring(0, SelectedBranchCode.Length - 1);
                    }
                    else
                    {
                        // Fallback that gathers the families of every branch in the branch
                        // editor's source, sorts them by FIBSACCT and shows the first master
                        // branch code.
                        leBranchCode.ClosePopup();
                        var selectedCode = leBranchCode.ItemsSource;
                        List<GetFamilyMaster> _FamilyDetails1 = new List<GetFamilyMaster>();

                        foreach (var SelectedBrItem1 in selectedCode as IEnumerable<GetBranchMaster>)
                        {
                            var _leBranchSelectedItem = SelectedBrItem1;
                            _FamilyDetails1.AddRange(
                            _Familycode.Where(
                                obj =>
                                    obj.BRCODE == _leBranchSelectedItem.BRANCHCODE).ToList());



                        }

                        leFamilyCode.ItemsSource = _FamilyDetails1.ToList().OrderBy(p => p.FIBSACCT).ToList();
                        leFamilyCode.Text = _FamilyDetails1.Count > 0 ? _FamilyDetails1.First().OOWNCODE : "";
                        // First throws on an empty branch list; the catch below logs it.
                        leBranchCode.Text = _BranchCode.First().BRANCHCODE;

                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

    }
}
