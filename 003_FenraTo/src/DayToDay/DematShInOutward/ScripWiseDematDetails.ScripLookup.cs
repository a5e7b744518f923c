/*
 * Reacts to two events on the scrip-wise demat screen: the reply to a company search for a scrip
 * code, and validation of the client code typed into the allocation grid. When the scrip is found,
 * a second request fetches its ISIN codes. The reply fills either the second ISIN box and the DP
 * code, or the scrip ISIN box, depending on the account selection combo. Selection index 1 also
 * starts a demat details request. The grid validator only acts while both IsLoading and
 * initializing are set. Its client reply puts the fresh clients ahead of those already loaded,
 * then reopens the editor in the column stored in field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using DevExpress.Xpf.Core.DataSources;
using DevExpress.Xpf.LayoutControl;
using FenraTo.DayToDay;
using FenraTo.DayToDay.DematShInOutward;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.Master;
using Model;
using FenraTo;
using System.Windows;
using System.Data;
using System.Windows.Documents;
using System.Windows.Controls;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System.Xml.Serialization;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid.LookUp;
using Report = FenraTo.DayToDay.DematShInOutward;
using DevExpress.Mvvm.Native;
using DevExpress.XtraReports.Design;
using Microsoft.Win32;

#pragma warning disable 1591

namespace FenraTo.DayToDay.DematShInOutward
{
    // Interaction logic for ScripWiseDematDetails.xaml
    public partial class ScripWiseDematDetails : BaseControl
    {
        // The scrip code SearchCashCompanyMasterCompleted answers for, whether the grid's editor
        // validation is active, and the grid column the editor returns to after a client lookup.
        private string scrpcode = string.Empty;
        private bool initializing;
        private string field = string.Empty;

        /// <summary>
        /// Runs when the company search for scrpcode returns. IsLoading is cleared first, so the
        /// screen is released whether or not the reply decodes.
        /// </summary>
        private void SearchCashCompanyMasterCompleted(object src, FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs eE)
        {
            string errmsg;
            IsLoading = false;

            // Both the error check and the decompression must succeed. Otherwise nothing changes,
            // since the else branch is empty.
            if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mListContainer))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                // Check whether the ScripCode is found in the Scrip Master or not
                if (ListSearchComp.Count > 0)
                {
                    // Enable Selected Dropdown to select Checking Scrip from Company Master Parameter
                    btnbasic.EnableButton(ButtonType.SelectedData, true);

                    // Only the first match is used, so with several matches the first company code
                    // and name win.
                    CheckingScripCd = ListSearchComp[0].COMPANYCODE;
                    mClient = ServiceFactory.CreateMasterClient();
                    // A new master client is created for each found scrip, so this handler is
                    // attached once per request. The combo index is read when the reply arrives,
                    // not when the request was sent.
                    mClient.getISINCodebyScripCodeCompleted += (srce, e) =>
                    {
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                        {
                            listisin = DeCompressor.Execute<List<ISINDetailScripwise>>(mListContainer[0].ListItem);
                            if (this.cmbaccntselctn.SelectedIndex == 1)
                            {
                                if (listisin.Count > 0)
                                {
                                    // The ISIN flagged "Y" as default is preferred, otherwise the
                                    // first one in the list. With rows A(N) and B(Y), for example,
                                    // DPCode becomes B's code.
                                    if (listisin.Where(x => x.cISINDefault == "Y").ToList().Count > 0)
                                        param.DPCode = listisin.Where(x => x.cISINDefault == "Y").ToList()[0].cISINCode;
                                    else
                                        param.DPCode = listisin[0].cISINCode;
                                    txtisincd2.ItemsSource = null;
                                    txtisincd2.DisplayMember = "cISINCode";
                                    txtisincd2.ItemsSource = listisin;
                                    txtDpCd.IsEnabled = true;
                                    txtDpCd.Focus();
                                }
                                else
                                {
                                    param.DPCode = null;
                                    txtisincd2.ItemsSource = null;
                                }
                            }
                            else
                            {
                                // For other selections, the list goes to the scrip ISIN box and
                                // the chosen ISIN is written into both ScripISINCode and ISINCode.
                                if (listisin.Count > 0)
                                {
                                    this.txtScripcd.ItemsSource = null; // remove previous data from isincode 
                                    txtScripcd.DisplayMember = "cISINCode";
                                    txtScripcd.ItemsSource = listisin;
                                    if (listisin.Where(x => x.cISINDefault == "Y").ToList().Count > 0) param.ScripISINCode = param.ISINCode = listisin.Where(x => x.cISINDefault == "Y").ToList()[0].cISINCode;
                                    else param.ScripISINCode = param.ISINCode = listisin[0].cISINCode;

                                    txtScripcd.IsEnabled = true;
                                    txtScripcd.Focus();
                                }
                                else
                                {
                                    param.ISINCode = null;
                                    txtScripcd.ItemsSource = null;
                                }
                            }
                        }
                    };

                    // The handler is attached before sending. The lines below run straight away,
                    // before the ISIN reply, so the name fields are set first.
                    IsLoading = true;
                    mClient.getISINCodebyScripCodeAsync(scrpcode);

                    // Index 0 stores the company's TELNOFEN value in CName. Any other index stores
                    // it in CName2 and also requests the demat details.
                    if (this.cmbaccntselctn.SelectedIndex == 0) param.CName = ListSearchComp[0].TELNOFEN;
                    else
                    {
                        param.CName2 = ListSearchComp[0].TELNOFEN;
                        //Following code is to fetch the information of that ScripCD regarding Clients Alloted Quantities
                        param.Dematfiler = "hiddenScripdata";
                        // IsLoading is raised again here while the ISIN request may still be
                        // pending.
                        IsLoading = true;
                        _proxynotshow = ServiceFactory.CreateDayToDayClient();
                        _proxynotshow.getSharesDematDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.getSharesDematDetailsCompletedEventArgs>(_proxynotshow_getSharesDematDetailsCompleted);
                        _proxynotshow.getSharesDematDetailsAsync(param, 0);
                    }


                    // calledfrom picks the tag passed to checkassignScrip: "Scrip" maps to
                    // "Scripfrom", and anything else maps to "gridfrom".
                    var caledfrm = calledfrom == "Scrip" ? "Scripfrom" : "gridfrom";

                    // check that the scrip exists in depository master
                    if (param.ChkDlvry && this.cmbaccntselctn.SelectedIndex == 1)
                    {
                        // errmsg equals "error" when the check fails. Only a call from the scrip
                        // box acts on it; grid calls leave the fields unchanged.
                        this.checkassignScrip(caledfrm, scrpcode, out errmsg);

                        if (errmsg != "error" && calledfrom == "Scrip")
                        {
                            param.CName2 = ListSearchComp[0].TELNOFEN;
                            txtDpCd.IsEnabled = true;
                            txtDpCd.Focus();
                        }
                        else if (errmsg == "error" && calledfrom == "Scrip")
                        {
                            // On failure, the DP code and the checking scrip code are both
                            // cleared.
                            param.DPCode = null;
                            param.DPCode = null;
                            CheckingScripCd = string.Empty;
                        }
                    }
                }
                else
                {
                    // Disable Selected Dropdown to select Checking Scrip from Company Master Parameter
                    btnbasic.EnableButton(ButtonType.SelectedData, false);

                    // With no match, the checking scrip is cleared. The message returns focus to
                    // the box for the current selection: txtScripCd for index 0, txtReceivedfrm
                    // otherwise.
                    CheckingScripCd = string.Empty;

                    if (this.cmbaccntselctn.SelectedIndex == 0)
                    {
                        param.CName = null;
                        MessageHelper.Show("Company Code Does Not Exist in the Scrip Master", "No Data", this.txtScripCd);
                    }
                    else
                    {
                        param.CName2 = param.DPCode = null;
                        MessageHelper.Show("Company Code Does Not Exist in the Scrip Master", "No Data", this.txtReceivedfrm);
                    }
                }
            }
            else
            {
            }
        }

        void viewAllocateDetails_ValidatingEditor(object sender, BaseContainerValidateEditorEventArgs e)
        {
            // Validation only runs while both flags are set. IsLoading is cleared at once, so
            // later validations are skipped until it is set again, as the blank case and the
            // lookup request do.
            if (IsLoading && initializing)
            {
                IsLoading = false;

                #region Avoid new grid row when handle is -1

                // Handle -1 is the row being added. When the grid has group or total summaries, an
                // edit there is rejected so that no new row is created.
                if (this.viewAllocateDetails.FocusedRowHandle == -1 && viewAllocateDetails.GridControl.GroupSummary.Count > 0) e.IsValid = false;
                else if (this.viewAllocateDetails.FocusedRowHandle == -1 && viewAllocateDetails.GridControl.TotalSummary.Count > 0) e.IsValid = false;

                #endregion

                EvraNex aView = sender as EvraNex;
                if (aView.FocusedColumn.FieldName == "ClCode" && e.Value != null)
                {
                    bool blank = false;
                    string code;
                    // A blank entry falls back to the code already in the row. It is accepted and
                    // re-arms IsLoading without a lookup.
                    if (e.Value.ToString().Trim() == "") { blank = true; code = Convert.ToString(this.viewAllocateDetails.GetFocusedRowCellValue("ClCode")); e.IsValid = true;  IsLoading = true; }
                    else { code = e.Value.ToString().Trim(); }

                    if (!blank)
                    {
                        // Any pending client lookup is aborted, so only the latest code's reply
                        // updates the grid.
                        if (mClient != null) mClient.Abort();
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getClientSearchbyClientCodeCompleted += (src, eE) =>
                        {
                            // The focused-column handler is re-attached when the reply arrives,
                            // whether or not the reply decodes.
                            this.viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
                            IsLoading = false;
                            if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mContainer))
                            {
                                List<CLDetMasterSC> xlstclients = new List<CLDetMasterSC>();
                                // The clients loaded earlier are copied before the list is
                                // replaced, then appended after the new ones. For example, old
                                // [C1] with reply [C2] gives [C2, C1].
                                if (listgridclients.Count > 0)
                                    xlstclients = new List<CLDetMasterSC>(listgridclients);
                                            
                                listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);
                                listgridclients.AddRange(xlstclients);// keep the clients already loaded when the selection is switched
                                        

                                this.gridAllocateDetails.Focus();
                                // Focus returns to the grid and the editor reopens in the column
                                // saved in field.
                                this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[field]; this.gridAllocateDetails.View.ShowEditor();
                            }
                        };

                        IsLoading = true; mClient.getClientSearchbyClientCodeAsync(code, "");
                    }
                    else
                    {
                        // A blank code sends no request, so the focused-column handler is
                        // re-attached here instead.
                        this.viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
                    }
                }
            }
        }
    }
}
