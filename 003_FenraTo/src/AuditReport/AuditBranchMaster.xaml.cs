/*
 * Code-behind for an audit grid screen. It checks a typed operator name against the preloaded list
 * `_getOpDetails` and syncs the operator combo to the match. It opens a journal-entry tab when a
 * grid row is double-clicked. It asks the addon service for role details and wires the toolbar
 * callbacks and shortcut list. `OptionType` decides the row type the grid holds, whether
 * double-click does anything, and which role key is requested.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using Model;

namespace FenraTo.AuditReport
{

    public partial class AuditBranchMaster : AppControls.BaseControl
    {
        #region Events

        private void txtoperatorname_Validate(object sender, ValidationEventArgs e)
        {
            // Reset on every validation so a match from an earlier check cannot linger.
            _listusername = new List<tblOperatorSC>();
            // Only edits coming from the field itself are checked; an empty operator list or blank
            // text passes without error.
            if (e.UpdateSource == UpdateEditorSource.Field)
            {
                if (_getOpDetails.Count > 0 && !string.IsNullOrWhiteSpace(txtoperatorname.Text))
                {
                    _listusername = _getOpDetails.Where(p => p.COPERATOR == txtoperatorname.Text).ToList();
                    // No operator matches: the error blocks the value and the combo text is
                    // cleared.
                    if (_listusername.Count == 0)
                    {
                        IsLoading = false;
                        e.SetError("Wrong User Name");
                        cboOperator.Text = string.Empty;
                    }
                    else if (_listusername.Count != 0)
                    {
                        // Clearing the selection first makes the combo pass through no selection
                        // before taking the match. If several operators share the name, the first
                        // match's index is used.
                        cboOperator.SelectedIndex = -1;
                        cboOperator.SelectedIndex = _getOpDetails.IndexOf(_listusername[0]);
                    }
                }
            }
        }

        private void grVwAuditTransView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Double-click does nothing for any other option type.
            if (OptionType == "brAuditJourn1659" || OptionType == "brAuditJourn1661")
            {

                if (grConAuditBranch.IsValidRowHandle(grVwAuditTransView.FocusedRowHandle))
                {
                    // For this option type the grid rows are `AuditJourEdtSC`; otherwise they are
                    // `AuditJourAddSC`. Each cast depends on that pairing.
                    if (OptionType == "brAuditJourn1661")
                    {
                        AuditJourEdtSC source = (AuditJourEdtSC)grConAuditBranch.SelectedItem;
                        tabItem = new DevExpress.Xpf.Core.DXTabItem();
                        // Numbers not starting with "JV" leave the new tab item unused, so nothing
                        // opens.
                        if (source.CJOURNALNUMBER.StartsWith("JV"))
                        {
                            FenraTo.DayToDay.JVManualEntry ObjJvManualEntry = new DayToDay.JVManualEntry(source.CJOURNALNUMBER);
                            ObjJvManualEntry.Width = 1300;
                            tabItem.AllowHide = DevExpress.Utils.DefaultBoolean.True;
                            tabItem.Content = ObjJvManualEntry;
                            tabItem.Header = string.Format("{0}", source.CJOURNALNUMBER);
                            tbCntlMain.Items.Add(tabItem);
                            tbCntlMain.SelectedItem = tabItem;
                        }
                    }
                    else
                    {
                        AuditJourAddSC source = (AuditJourAddSC)grConAuditBranch.SelectedItem;
                        tabItem = new DevExpress.Xpf.Core.DXTabItem();
                        if (source.JVNUMBER.StartsWith("JV"))
                        {
                            // This overload also receives the row's `NVALLAN` as an int and an
                            // empty string.
                            FenraTo.DayToDay.JVManualEntry ObjJvManualEntry = new DayToDay.JVManualEntry(source.JVNUMBER, Convert.ToInt32(source.NVALLAN),"");
                            ObjJvManualEntry.Width = 1300;
                            tabItem.AllowHide = DevExpress.Utils.DefaultBoolean.True;
                            tabItem.Content = ObjJvManualEntry;
                            tabItem.Header = string.Format("{0}", source.JVNUMBER);
                            tbCntlMain.Items.Add(tabItem);
                            tbCntlMain.SelectedItem = tabItem;
                        }
                    }
                }
            }
        }

        #endregion

        #region Function

        private void CheckRole()
        {
            // The service client is created once and reused on later calls.
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The result arrives asynchronously in the completed handler.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // The role key depends on `OptionType`; `ShortCutBind` uses the same choice for the
            // Refresh entry.
            mOptionHistory.GetRolesDetailsAsync((OptionType == "brDalvezoRe2219" ? "AUDITRECEIPTREQ" : "AUDITBRANCHMISMATCH"), "", "", null);
        }

        #endregion

        #region Button Click Methods

        private void ButtonFuncCall()
        {
            // Each toolbar callback runs its action and always reports true.
            navCrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navCrud.ExportToExcelFunc = new Func<bool>(() => { ExcelClick(); return true; });
            navCrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        private void InfoClick()
        {
            // Setting this flag is the only thing the Info button does here.
            ShowShortcutKeyInfo = true;
        }

        #region ShortCut Window

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            // `STr4` carries the same role key that `CheckRole` requests.
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = (OptionType == "brDalvezoRe2219" ? "AUDITRECEIPTREQ" : "AUDITBRANCHMISMATCH") });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #endregion 
    }
}
