/*
 * Logs in to an upload service, then sends holding rows from the given DataSet, and after them
 * rows from an optional XML file, to upload endpoints in chunks. The exchange code picks one of
 * two transports for every call. The token from the login step is reused for every upload; if
 * there is no token, the method shows the login button and stops. Each chunk's request JSON and
 * reply are appended to files, and the rows under holdingData in each reply are merged per table.
 * The dataByte field is read as the login body before this method assigns it, so the caller must
 * set it first.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Threading.Tasks;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    public partial class BeneficiaryAccounts : BaseControl
    {
        async Task fillbenAccounts(DataSet ds)
        {
            try
            {
                if (loOwner.tcExchangecode == "BSE")
                {
                    // The login body comes from the dataByte field as it stands on entry. The
                    // chunk loops below overwrite it, so a second run without resetting it would
                    // send the last chunk's bytes.
                    LoginAuth = new bllBeneficiaryHolding(loOwner.currUserobj).callUrlBse(dataByte,$"{lcBEFSUrl}/login");
                }
                else
                {
                    LoginAuth = await new bllBeneficiaryHolding(loOwner.currUserobj).CallSegAllocUrl(dataByte,$"{lcBEFSUrl}/login");
                }
                // lcUserFileName still holds its value from before this call here; it is
                // reassigned only inside the loops.
                File.AppendAllText(lcUserFileName, LoginAuth);
                dtLoginAuth = new bllBeneficiaryHolding(loOwner.currUserobj).JsonStringToDataTable(LoginAuth);               
                if (dtLoginAuth != null && dtLoginAuth.Rows.Count > 0 && dtLoginAuth.Columns.Contains("token") && dtLoginAuth.Columns.Contains("status"))
                {
                    // A token is taken only when status is non-empty; otherwise lcToken keeps
                    // whatever value it had before this call.
                    if (Convert.ToString(dtLoginAuth.Rows[0]["status"]) != "")
                        lcToken = Convert.ToString(dtLoginAuth.Rows[0]["token"]);
                }
                if (string.IsNullOrWhiteSpace(lcToken))
                {
                    // BeginInvoke queues the button change on the control's dispatcher thread and
                    // does not wait for it.
                    this.Dispatcher.BeginInvoke(delegate
                    {
                        btnLogin.Visibility = System.Windows.Visibility.Visible;
                    });
                }
                if (string.IsNullOrWhiteSpace(lcToken))
                    return;

                var clientCount = 0;

                var splitbankList = new List<DataTable>();

                var newcopyTotal = new DataTable();

                var responseString = string.Empty;

                var accountsData = "";

                var memberpan = string.Empty;

                var lastWeekDay = string.Empty;

                var weekDay = string.Empty;

                foreach (DataTable dtRes in ds.Tables)
                {
                    if (dtRes != null && dtRes.Rows.Count > 0)
                    {
                        responseString = string.Empty;
                        // Only the first row supplies the PAN and both dates for the whole table.
                        memberpan = Convert.ToString(dtRes.Rows[0]["CPANGIR"]).Trim();
                        lastWeekDay = new bllBeneficiaryHolding(loOwner.currUserobj).ConvertDate(Convert.ToString(dtRes.Rows[0]["CLASTWEEKDAY"]), "yyyy-MM-dd", "dd-MM-yyyy");
                        // The prefix ends at "holdingData": with no value and no closing brace;
                        // CreatJson is handed it together with each chunk to build the request
                        // body.
                        accountsData = "{ \"memberPan\":\"" + memberpan + "\", \"lastWeekDay\":\"" + lastWeekDay + "\", \"weekDay\":\"" + new bllBeneficiaryHolding(loOwner.currUserobj).ConvertDate(Convert.ToString(dtRes.Rows[0]["CWEEKDAY"]), "yyyy-MM-dd", "dd-MM-yyyy") + "\",\"versionNo\":" + mVersionNo + ",\"holdingData\":";
                        // The raw CWEEKDAY value is kept without ConvertDate and is what
                        // fillbenExpRes receives below.
                        weekDay = Convert.ToString(dtRes.Rows[0]["CWEEKDAY"]);

                        var newChangepan = new bllBeneficiaryHolding(loOwner.currUserobj).ConvertTable(dtRes);

                        // When mSealingCount is zero or negative, the table is skipped entirely:
                        // no upload and no container entry.
                        if (mSealingCount > 0)
                        {
                            // Reset per table so replies from one table never merge into the next.
                            newcopyTotal = new DataTable();
                            splitbankList = new ReportHelper().SplitDataTable(newChangepan, mSealingCount);
                            if (splitbankList != null && splitbankList.Count > 0)
                            {
                                foreach (var loTable in splitbankList)
                                {
                                    var jsonList = new bllBeneficiaryHolding(loOwner.currUserobj).CreatJson(loTable, accountsData);

                                    // The name is rebuilt for every chunk, and the .gz and
                                    // _Res.txt names below are derived from it by replacing
                                    // ".txt".
                                    lcUserFileName = bllBase.getDownloadPath() + "Hold_" + bllBase.getFileName() + ".txt";
                                    File.AppendAllText(lcUserFileName, jsonList);

                                    var response = string.Empty;
                                    if (loOwner.tcExchangecode == "BSE")
                                    {
                                        // The BSE path compresses the JSON string in memory; the
                                        // other path compresses the file written just above, so
                                        // that write must come first.
                                        dataByte = System.Text.Encoding.UTF8.GetBytes(new bllBeneficiaryHolding(loOwner.currUserobj).BSEZip(jsonList));
                                        // Square brackets wrap the reply so NewtonsoftConvert is
                                        // given a JSON array.
                                        response = "[" + new bllBeneficiaryHolding(loOwner.currUserobj).callUrlBse(dataByte, $"{lcBEFSUrl}/tradingHoldingUpload", lcToken) + "]";

                                    }
                                    else
                                    {
                                        loFileInfo = new FileInfo(lcUserFileName);
                                        new bllBeneficiaryHolding(loOwner.currUserobj).GunZip(loFileInfo);
                                        dataByte = File.ReadAllBytes(lcUserFileName.Replace(".txt", ".gz"));
                                        response = $"[{await new bllBeneficiaryHolding(loOwner.currUserobj).CallSegAllocUrl(dataByte, $"{lcBEFSUrl}/tradingHoldingUpload", lcToken) }]";
                                    }
                                    File.AppendAllText(lcUserFileName.Replace(".txt", "_Res.txt"), response);

                                    var dtres = new bllBeneficiaryHolding(loOwner.currUserobj).NewtonsoftConvert(response);
                                    // The header column is looked for with a trailing space first,
                                    // then without. Its value is cast to string[] and the first
                                    // item taken, so responseString ends up holding the last
                                    // chunk's code.
                                    if (dtres != null && dtres.Columns.Contains("hdrCode ") && dtres.Rows.Count > 0)
                                        responseString = ((string[])dtres.Rows[0]["hdrCode "])[0];
                                    else if (dtres != null && dtres.Columns.Contains("hdrCode") && dtres.Rows.Count > 0)
                                        responseString = ((string[])dtres.Rows[0]["hdrCode"])[0];
                                    string actualResponse = string.Empty;
                                    // The reply text is sliced by position. For example, with
                                    // holdIdx 100 and "lastWeekDay" at 200 on the non-BSE path,
                                    // cutLen is 200-100-15 = 85, and the slice runs from 113 for
                                    // 85 characters, ending two characters before "lastWeekDay".
                                    // On the BSE path, with "hdrStatus" at 200, cutLen is 67.
                                    int holdIdx = response.IndexOf("holdingData");
                                    int cutLen = loOwner.tcExchangecode == "BSE" ? response.IndexOf("hdrStatus") - holdIdx - 33 : response.IndexOf("lastWeekDay") - holdIdx - 15;
                                    // A missing key makes IndexOf return -1, which gives a
                                    // negative length; the check then leaves actualResponse empty
                                    // instead of letting Substring throw.
                                    if (holdIdx >= 0 && cutLen >= 0)
                                        actualResponse = response.Substring(holdIdx + 13, cutLen);

                                    dtres = string.IsNullOrEmpty(actualResponse) ? null : new bllBeneficiaryHolding(loOwner.currUserobj).NewtonsoftConvert(actualResponse);
                                    if (dtres != null && dtres.Rows.Count > 0)
                                        newcopyTotal.Merge(dtres);

                                    // Counts upload requests in both loops, not rows.
                                    clientCount++;

                                }
                            }
                            // One compressed entry is added per table, after all of its chunks
                            // have been uploaded and merged.
                            loOwner.mContainer.Add(new ListContainer() { ListItem = Compressor.ExeByte(new bllBeneficiaryHolding(loOwner.currUserobj).fillbenExpRes(newcopyTotal, weekDay, responseString)) });
                        }
                    }
                }
               
                // This second pass runs even when every table in ds was skipped.
                if (File.Exists(mFilePath + lcFileName + ".xml"))
                {
                    var newds = new DataSet();
                    newds.ReadXml(mFilePath + lcFileName + ".xml");

                    if (newds != null && newds.Tables.Count > 0)
                    {
                        foreach (DataTable newRes in newds.Tables)
                        {
                            if (newRes != null && newRes.Rows.Count > 0)
                            {
                                responseString = string.Empty;
                                // Unlike the holdings loop, this date is used as read, without
                                // ConvertDate.
                                weekDay = Convert.ToString(newRes.Rows[0]["dTransactiondate"]);
                                // memberpan and lastWeekDay are left over from the last non-empty
                                // table in ds; if there was none, they are still string.Empty.
                                accountsData = "{ \"memberPan\":\"" + memberpan + "\", \"lastWeekDay\":\"" + lastWeekDay + "\", \"weekDay\":\"" + weekDay + "\",\"versionNo\":" + mVersionNo + ",\"holdingData\":";

                                newcopyTotal = new DataTable();

                                // Columns.Remove throws ArgumentException for a missing column,
                                // and the rename lines throw NullReferenceException. Either one
                                // jumps to the catch, so the grid refresh never runs.
                                newRes.Columns.Remove("dTransactiondate");
                                newRes.Columns.Remove("action");
                    
                                newRes.Columns["CTERMINALCODE"].ColumnName = "ucc";
                                newRes.Columns["CPANNUMBER"].ColumnName = "cpan";

                                // The order of these calls matters because each SetOrdinal shifts
                                // the other columns; the result is recId, ucc, cpan as the first
                                // three columns.
                                newRes.Columns["recId"].SetOrdinal(0);
                                newRes.Columns["ucc"].SetOrdinal(1);
                                newRes.Columns["cpan"].SetOrdinal(2);

                                splitbankList = new ReportHelper().SplitDataTable(newRes, mSealingCount);

                                if (splitbankList != null && splitbankList.Count > 0)
                                {
                                    foreach (var loTable in splitbankList)
                                    {
                                        var jsonList = new bllBeneficiaryHolding(loOwner.currUserobj).CreatJson(loTable, accountsData);

                                        // The NilHold_ prefix keeps this request log apart from
                                        // the holdings log, and the .gz and _Res.txt names follow
                                        // from it.
                                        lcUserFileName = bllBase.getDownloadPath() + "NilHold_" + bllBase.getFileName() + ".txt";
                                        File.AppendAllText(lcUserFileName, jsonList);

                                        var response = string.Empty;
                                        if (loOwner.tcExchangecode == "BSE")
                                        {
                                            dataByte = System.Text.Encoding.UTF8.GetBytes(new bllBeneficiaryHolding(loOwner.currUserobj).BSEZip(jsonList));
                                            // Same transport split as the holdings loop, but sent
                                            // to the nil upload endpoint.
                                            response = "[" + new bllBeneficiaryHolding(loOwner.currUserobj).callUrlBse(dataByte, $"{lcBEFSUrl}/tradingNilUpload", lcToken) + "]";

                                        }
                                        else
                                        {
                                            loFileInfo = new FileInfo(lcUserFileName);
                                            new bllBeneficiaryHolding(loOwner.currUserobj).GunZip(loFileInfo);
                                            // The .gz file produced from the request file is read
                                            // back as the body, so the append above must come
                                            // before GunZip.
                                            dataByte = File.ReadAllBytes(lcUserFileName.Replace(".txt", ".gz"));
                                            response = $"[{await new bllBeneficiaryHolding(loOwner.currUserobj).CallSegAllocUrl(dataByte, $"{lcBEFSUrl}/tradingNilUpload", lcToken) }]";
                                        }
                                        File.AppendAllText(lcUserFileName.Replace(".txt", "_Res.txt"), response);

                                        var dtres = new bllBeneficiaryHolding(loOwner.currUserobj).NewtonsoftConvert(response);
                                        // Same header lookup as the holdings loop; responseString
                                        // is reset per table, so it holds that table's last chunk
                                        // code.
                                        if (dtres != null && dtres.Columns.Contains("hdrCode ") && dtres.Rows.Count > 0)
                                            responseString = ((string[])dtres.Rows[0]["hdrCode "])[0];
                                        else if (dtres != null && dtres.Columns.Contains("hdrCode") && dtres.Rows.Count > 0)
                                            responseString = ((string[])dtres.Rows[0]["hdrCode"])[0];
                                        // Both exchanges are cut at "lastWeekDay" here, unlike the
                                        // holdings loop where BSE is cut at "hdrStatus". A reply
                                        // without these keys gives no rows.
                                        string actualResponse = string.Empty;
                                        int holdIdx = response.IndexOf("holdingData");
                                        int cutLen = response.IndexOf("lastWeekDay") - holdIdx - 15;
                                        if (holdIdx >= 0 && cutLen >= 0)
                                            actualResponse = response.Substring(holdIdx + 13, cutLen);

                                        // An empty slice becomes null, and nothing is merged for
                                        // that chunk.
                                        dtres = string.IsNullOrEmpty(actualResponse) ? null : new bllBeneficiaryHolding(loOwner.currUserobj).NewtonsoftConvert(actualResponse);
                                        if (dtres != null && dtres.Rows.Count > 0)
                                            newcopyTotal.Merge(dtres);
                                        clientCount++;

                                    }
                                }

                            }
                        }
                    }
                }
                
               
                // Only reached when a token was obtained and no exception was thrown; the refresh
                // is queued on the dispatcher.
                this.Dispatcher.BeginInvoke(delegate
                    {
                        fillbenAccountstoGrid();
                    });
            }
            catch (Exception ex)
            {
                // Any failure in login, upload, file or parsing steps ends the whole run here.
                // Chunks already sent and files already written stay as they are, and only the
                // exception type and message are shown.
                this.Dispatcher.BeginInvoke(delegate
                    {
                        loOwner.setProgressMessage(ex.GetType().Name + " --" + ex.Message);
                    });
            }

        }
    }
}
