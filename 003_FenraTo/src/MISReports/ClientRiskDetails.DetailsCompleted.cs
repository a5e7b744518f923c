/*
 * Handles the reply to a client risk details request for one record number. After the error check
 * and unpacking, it binds every returned row to the layout, then takes the rows of the requested
 * record and shows them in the grid and pager. It uses shared form state (_listClientDetails,
 * _listRiskID, LastRecordNumber, ln_RecNo) and always ends with editing off.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using TalteTra;
using Model;
using FenraTo.MISReportProxy;

namespace FenraTo.MISReports
{

    public partial class ClientRiskDetails
    {

        #region helpers

        /// <summary>
        /// This function shows the risk details of the requested record once they return from the server side
        /// </summary>
        private void OnGetClientRiskDetailsCompleted(object src, GetClientRiskDetailsCompletedEventArgs e, int? RecordNumber)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listClientDetails, true, "", ""))
            {
                // Only the first container's ListItem is unpacked into template rows.
                List<GetClientRiskTemplate> items = DeCompressor.Execute<List<GetClientRiskTemplate>>(_listClientDetails[0].ListItem, "");
                List<GetClientRiskTemplate> mobj = items;
                gcProductRiskID.Columns[2].EditSettings = null;
                LayoutRoot.DataContext = items;
                // Keeps the rows whose NROWNUMBER equals the requested record, sorted by RiskID.
                mobj = items.Where(obj => obj.NROWNUMBER == RecordNumber).OrderBy(obj => obj.RiskID).ToList();
                // The count is taken on the filtered rows, so mobj[0] is read only when the
                // requested record exists in the reply.
                if (mobj.Count > 0)
                {
                    // The maximum is taken over all returned rows, not the filtered ones, so rows
                    // numbered 1 to 5 set up the pager with 5.
                    LastRecordNumber = items.Max(p => p.NROWNUMBER);
                    myPager.InitializePager(LastRecordNumber);
                    leCldetails.Text = mobj[0].ClientCode;
                    ccboRiskTemplateCode.Text = mobj[0].RiskTemplateCode;
                    for (int j = 0; j < mobj.Count; j++)
                    {
                        string marginType = string.Empty;
                        switch (mobj[j].MarginType)
                        {
                            case "V":
                                marginType = "VAR MARGIN";
                                break;
                            case "D":
                                marginType = "DEFAULT MARGIN";
                                break;
                            case "H":
                                marginType = "HIGHEST OF VAR OR DEFAULT MARGIN";
                                break;
                            case "B":
                                marginType = "BROKER MARGIN";
                                break;
                        }
                        // The code is always replaced, so any code other than V, D, H or B becomes
                        // an empty string.
                        mobj[j].MarginType = marginType;
                        // Names come from _listRiskID only when several rows match; a single row
                        // keeps its own RiskIDName, and the first matching entry wins.
                        if (mobj.Count > 1)
                        {
                            List<GetClientRiskTemplate> riskIDs = _listRiskID.Where(p => p.RiskID.Equals(mobj[j].RiskID)).ToList();
                            if (riskIDs.Count > 0) mobj[j].RiskIDName = riskIDs[0].RiskIDName;
                        }
                    }
                    // Drops rows whose client code differs from the first row's code shown above.
                    mobj = mobj.Where(p => p.ClientCode.Equals(leCldetails.Text)).ToList();
                    gcProductRiskID.ItemsSource = mobj;
                    ln_RecNo = RecordNumber;
                    myPager.TxtTop.Text = Convert.ToString(RecordNumber);
                    myPager._CurrRec = ln_RecNo.Value;
                    leCldetails.IsReadOnly = ccboRiskTemplateCode.IsReadOnly = true;
                }
            }
            // These steps run whether or not the reply succeeded, and the focus call is queued
            // through the dispatcher.
            IsLoading = false;
            AllowEditing(false);
            Dispatcher.BeginInvoke(() => { leCldetails.Focus(); });
            crud.SetEnable(ButtonType.Modify, false);
            crud.SetEnable(ButtonType.Delete, false);
        }

        #endregion
    }
}
