/*
 * Handles two asynchronous callbacks on the client master editing screen. When a file upload
 * finishes, the first handler shows a loading panel and sends a ClientMasterUpdateAsync request.
 * That request carries the uploaded file name (lcFilename) and the current CRUD state, and its
 * completion goes to _ClientProxy_ClientMasterUpdateCompleted. The second handler receives the
 * getEditRec result as a positional list of compressed containers. It decompresses each slot into
 * its section type and binds it to the matching child control, usually taking only the first row.
 * The two handlers share CurrCRUDState, IsLoading and the CRUD toolbar, which is enabled only
 * after a successful load.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using AppControls;
using System.Linq;
using System.Reflection;
using FenraTo.ClientMaster.Helper;
using Model;
using System.IO;
using DevExpress.Xpf.Controls;

namespace FenraTo.ClientMaster
{
    #region Class
    public partial class ClientContainer : BaseControl
    {
        #region Methods
        /// <summary>
        /// Runs when the uploader reports that an item has finished. It saves or deletes only if
        /// that item's state is "Uploaded"; for any other state it shows a message and sends
        /// nothing to the server.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // The upload state is compared by its string form, so this branch is taken only
                // when the enum name is exactly "Uploaded".
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // The same update call serves both delete and save. Only the wait text shown
                    // in the loading panel depends on whether CurrCRUDState is "Deleted".
                    if (CurrCRUDState.ToString() == "Deleted")
                        StartLoadingPanel("Deleting Data Please Wait");
                    else
                        StartLoadingPanel("Saving Data Please Wait");

                    // A new proxy is built for each upload, and the completion handler is attached
                    // to that instance before the async call starts, so the reply is not missed.
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.ClientMasterUpdateCompleted += new EventHandler<ClientMasterUpdateCompletedEventArgs>(_ClientProxy_ClientMasterUpdateCompleted);
                    // Sends the file name and the CRUD state string, with the literal false and a
                    // null user state. The update's outcome arrives in
                    // _ClientProxy_ClientMasterUpdateCompleted, not here.
                    _ClientProxy.ClientMasterUpdateAsync(lcFilename, CurrCRUDState.ToString(), false, null);
                }
                else
                {
                    MessageHelper.Show("File has not been uploaded");
                }

            }
            catch (Exception ex)
            {
                // Any exception in this handler is written to the error log with this method's
                // name and is not rethrown, so the user sees no message for it.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills every tab of the edit screen from one server reply. lrReceive is read purely by
        /// position, so the list must hold at least 42 entries, because index 41 is the highest one
        /// read. An index that is absent throws here, and this handler does not catch it.
        /// </summary>
        private void _ClientProxy_getEditRecCompleted(object sender, getEditRecCompletedEventArgs e)
        {
            // Starts as null and is assigned only by the decompression call in the condition
            // below.
            List<ListContainer> lrReceive = null;
            // Both checks short-circuit. The reply is unpacked only if the error check passes, and
            // the screen is filled only if that unpacking succeeds; otherwise the else branch
            // clears IsLoading and shows e.Error.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lrReceive, false))
            {
                // A user state of "Dummy" skips this whole block, and the handler only moves focus
                // to the first name box. A null user state or any other value loads all sections,
                // including the ones below that run for both cases.
                if (!((e.UserState != null) && (e.UserState.ToString() == "Dummy")))
                {
                    // Slot 1 holds the other-income rows, and the whole list is bound.
                    _OtherDetails.OtherIncomeDetailContext = DeCompressor.Execute<List<OtherIncomeDetailsSC>>(lrReceive[1].ListItem);
                    // Slot 14 holds the bank rows. Unlike the DP list below, this result is not
                    // checked for null before Count is read.
                    _BankDetails.BankDetailContext = DeCompressor.Execute<List<BankDetailsSC>>(lrReceive[14].ListItem);
                    // When there is at least one bank row, loclientdp is filled from a second
                    // decompression of the same slot.
                    if (_BankDetails.BankDetailContext.Count > 0)
                        _BankDetails.loclientdp = DeCompressor.Execute<List<BankDetailsSC>>(lrReceive[14].ListItem);
                    // The Count guard keeps Min off an empty list. For example, transaction
                    // numbers 4, 2 and 9 make 2 the default bank transaction.
                    if (_BankDetails.BankDetailContext.Count > 0)
                        _BankDetails.lndefaultbroktran = _BankDetails.BankDetailContext.Min(i => i.Ntrannumber);

                    // Slot 15 holds the DP rows. This list is null-checked before both of the uses
                    // that follow.
                    _BankDetails.DpDetailContext = DeCompressor.Execute<List<DPDetailsSC>>(lrReceive[15].ListItem);
                    if (_BankDetails.DpDetailContext != null)
                    {
                        if (_BankDetails.DpDetailContext.Count > 0)
                            _BankDetails.loclientdp1 = DeCompressor.Execute<List<DPDetailsSC>>(lrReceive[15].ListItem);
                    }
                    // The default DP transaction is the smallest Ndptransno. For example, 5 and 3
                    // give 3.
                    if (_BankDetails.DpDetailContext != null)
                    {
                        if (_BankDetails.DpDetailContext.Count > 0)
                            _BankDetails.lndefaultdpbroktran = _BankDetails.DpDetailContext.Min(i => i.Ndptransno);
                    }
                    // Slots 19 and 20 hold the first nominee and the guardian. Only the first row
                    // of each is bound.
                    List<MinorandNomineeDetailsSC> lstMinorandNomineeDetailsSC = DeCompressor.Execute<List<MinorandNomineeDetailsSC>>(lrReceive[19].ListItem);
                    List<MinorGuardianDetailsSC> lstMinorandGurdianDetailsSC = DeCompressor.Execute<List<MinorGuardianDetailsSC>>(lrReceive[20].ListItem);

                    if (lstMinorandNomineeDetailsSC != null)
                    {
                        if (lstMinorandNomineeDetailsSC.Count > 0)
                        {
                            _MinorDetails.MinorNomineeContext = lstMinorandNomineeDetailsSC[0];
                            // The minor box is ticked only when the flag equals 1, so 0 or any
                            // other value leaves it clear.
                            _MinorDetails.chkminor.IsChecked = (lstMinorandNomineeDetailsSC[0].Nnmonineeminorflag == 1);
                        }
                    }

                    if (lstMinorandGurdianDetailsSC != null)
                    {
                        if (lstMinorandGurdianDetailsSC.Count > 0)
                        {
                            _MinorDetails.MinorGuardianContext = lstMinorandGurdianDetailsSC[0];
                        }
                    }
                    // Slots 29 and 30 are read next.
                    List<SejointHolderDetailsSC> lstSecondndNomineeDetailsSC = DeCompressor.Execute<List<SejointHolderDetailsSC>>(lrReceive[29].ListItem);
                    List<ThirdJointHolderDetailsSC> lstThirdNomineeDetailsSC = DeCompressor.Execute<List<ThirdJointHolderDetailsSC>>(lrReceive[30].ListItem);
                    // The first row of slot 30 becomes the third holder context.
                    if (lstThirdNomineeDetailsSC != null)
                    {
                        if (lstThirdNomineeDetailsSC.Count > 0)
                            _JointHolders.ThirdHolderContext = lstThirdNomineeDetailsSC[0];
                    }
                    // Slot 31 holds the first holder's FATCA row. Its stored codes are mapped to
                    // display text so that the combo boxes show readable values.
                    List<FatcaDetailsSC> loFatcaDetailsContext = DeCompressor.Execute<List<FatcaDetailsSC>>(lrReceive[31].ListItem);
                    if (loFatcaDetailsContext != null)
                    {
                        if (loFatcaDetailsContext.Count > 0)
                        {
                            // The context is bound first, and the c-fields set below are then
                            // written onto this same object.
                            _FatcaDetails.FatcaDetailsContext = loFatcaDetailsContext[0];
                            ComboBoxSource Type = _static.AddressType;
                            ComboBoxSource Service = _static.CorpServices;
                            ComboBoxSource Exch = _static.ExchangeName;
                            // ReturnCodeDesc turns each stored code into the form that is compared
                            // against the Code of the static combo items.
                            string _GetAddressCode = _FatcaDetails.ReturnCodeDesc(loFatcaDetailsContext[0].AddressTypeCode.ToString());
                            string _GetCorpServiceCode = _FatcaDetails.ReturnCodeDesc(loFatcaDetailsContext[0].CorpServicesCode.ToString());

                            // Each query keeps the combo items whose Code string equals the
                            // converted code. The exchange is matched on ListedExch directly,
                            // without ReturnCodeDesc.
                            List<ComboBoxData> addressMatches = (from i in Type where i.Code.ToString() == _GetAddressCode select i).ToList();
                            List<ComboBoxData> serviceMatches = (from i in Service where i.Code.ToString() == _GetCorpServiceCode select i).ToList();
                            List<ComboBoxData> exchangeMatches = (from i in Exch where i.Code.ToString() == loFatcaDetailsContext[0].ListedExch.ToString() select i).ToList();
                            // Each Count check makes FirstOrDefault below non-null. If nothing
                            // matches, that display field is left as it was.
                            if (addressMatches.Count > 0)
                                _FatcaDetails.FatcaDetailsContext.cAddresstype = addressMatches.FirstOrDefault().DisplayMember.ToString();

                            if (serviceMatches.Count > 0)
                                _FatcaDetails.FatcaDetailsContext.cCorposervice = serviceMatches.FirstOrDefault().DisplayMember.ToString();

                            if (exchangeMatches.Count > 0)
                                _FatcaDetails.FatcaDetailsContext.cListedExch = exchangeMatches.FirstOrDefault().DisplayMember.ToString();
                        }
                    }

                    // Slot 32 holds the individual FATCA row, and its first row is bound.
                    List<FatcaDetailsISC> lstFatcaDetailsISC = DeCompressor.Execute<List<FatcaDetailsISC>>(lrReceive[32].ListItem);
                    if (lstFatcaDetailsISC != null)
                    {
                        if (lstFatcaDetailsISC.Count > 0)
                        {
                            _FatcaDetails1.FatcaDetailsIContext = lstFatcaDetailsISC[0];
                        }
                    }
                    // Slot 11 holds the group master row. Its 20 numbered referrer code and name
                    // fields are flattened into a grid list.
                    List<getGroupMasterSC> lstgetGroupMasterSC = DeCompressor.Execute<List<getGroupMasterSC>>(lrReceive[11].ListItem);
                    if (lstgetGroupMasterSC != null)
                    {
                        if (lstgetGroupMasterSC.Count > 0)
                        {
                            #region Group Details I
                            // The whole group row is bound first, and the referrer grid is built
                            // from the same row.
                            _GroupingDetails.GroupDetailDataContext = lstgetGroupMasterSC[0];
                            List<getReferenceMasterSC> ref_Code = new List<getReferenceMasterSC>();
                            // The codes and names share positions, so index i of each array
                            // belongs to referrer slot i + 1.
                            string[] ref_C = { lstgetGroupMasterSC[0].Referredcode1, lstgetGroupMasterSC[0].Referredcode2, lstgetGroupMasterSC[0].Referredcode3, lstgetGroupMasterSC[0].Referredcode4,
                                    lstgetGroupMasterSC[0].Referredcode5, lstgetGroupMasterSC[0].Referredcode6, lstgetGroupMasterSC[0].Referredcode7, lstgetGroupMasterSC[0].Referredcode8,
                                    lstgetGroupMasterSC[0].Referredcode9, lstgetGroupMasterSC[0].Referredcode10, lstgetGroupMasterSC[0].Referredcode11, lstgetGroupMasterSC[0].Referredcode12,
                                    lstgetGroupMasterSC[0].Referredcode13, lstgetGroupMasterSC[0].Referredcode14, lstgetGroupMasterSC[0].Referredcode15, lstgetGroupMasterSC[0].Referredcode16, 
                                    lstgetGroupMasterSC[0].Referredcode17, lstgetGroupMasterSC[0].Referredcode18, lstgetGroupMasterSC[0].Referredcode19, lstgetGroupMasterSC[0].Referredcode20 };

                            string[] ref_N = { lstgetGroupMasterSC[0].Referredname1, lstgetGroupMasterSC[0].Referredname2, lstgetGroupMasterSC[0].Referredname3, lstgetGroupMasterSC[0].Referredname4,
                                    lstgetGroupMasterSC[0].Referredname5,lstgetGroupMasterSC[0].Referredname6, lstgetGroupMasterSC[0].Referredname7, lstgetGroupMasterSC[0].Referredname8,
                                    lstgetGroupMasterSC[0].Referredname9, lstgetGroupMasterSC[0].Referredname10, lstgetGroupMasterSC[0].Referredname11, lstgetGroupMasterSC[0].Referredname12,
                                    lstgetGroupMasterSC[0].Referredname13, lstgetGroupMasterSC[0].Referredname14, lstgetGroupMasterSC[0].Referredname15, lstgetGroupMasterSC[0].Referredname16,
                                    lstgetGroupMasterSC[0].Referredname17, lstgetGroupMasterSC[0].Referredname18, lstgetGroupMasterSC[0].Referredname19, lstgetGroupMasterSC[0].Referredname20 };

                            // The loop walks indices 0 to 19, which covers all 20 slots.
                            for (int i = 0; i <= 19; i++)
                            {
                                // A pair is kept only when both its code and its name hold text.
                                // A null referrer field counts as empty and is skipped.
                                if (!string.IsNullOrWhiteSpace((string)ref_C.GetValue(i)) && !string.IsNullOrWhiteSpace((string)ref_N.GetValue(i)))
                                {
                                    // ReferenceCode is the 1-based slot number, so gaps are kept.
                                    // For example, if only slots 1 and 3 are filled, the grid
                                    // shows the rows "1" and "3".
                                    ref_Code.Add(new getReferenceMasterSC() { ReferenceCode = (i + 1).ToString(), ReferredCode = ref_C.GetValue(i).ToString(), ReferredName = ref_N.GetValue(i).ToString() });
                                }
                            }
                            // The bound list can be empty when no slot holds both a code and a
                            // name.
                            _GroupingDetails.GroupDetailContext = ref_Code;
                            #endregion
                        }
                    }
                    // Slot 33 holds the second holder's FATCA row. It gets the same
                    // code-to-display mapping as slot 31, but using the SH-prefixed fields.
                    List<SecondHolderFatcaDetailsSC> loShFatcaDetailsContext = DeCompressor.Execute<List<SecondHolderFatcaDetailsSC>>(lrReceive[33].ListItem);
                    if (loShFatcaDetailsContext != null)
                    {
                        if (loShFatcaDetailsContext.Count > 0)
                        {
                            _ShFatcaDetails.SHFatcaDetailsContext = loShFatcaDetailsContext[0];
                            ComboBoxSource Type = _static.AddressType;
                            ComboBoxSource Service = _static.CorpServices;
                            ComboBoxSource Exch = _static.ExchangeName;
                            // Only the address and service codes go through ReturnCodeDesc. The
                            // listed exchange is matched on its raw value.
                            string _GetSHAddressCode = _ShFatcaDetails.ReturnCodeDesc(loShFatcaDetailsContext[0].SHAddressTypeCode.ToString());
                            string _GetSHCorpServiceCode = _ShFatcaDetails.ReturnCodeDesc(loShFatcaDetailsContext[0].SHCorpServicesCode.ToString());

                            List<ComboBoxData> addressMatches = (from i in Type where i.Code.ToString() == _GetSHAddressCode select i).ToList();
                            List<ComboBoxData> serviceMatches = (from i in Service where i.Code.ToString() == _GetSHCorpServiceCode select i).ToList();
                            List<ComboBoxData> exchangeMatches = (from i in Exch where i.Code.ToString() == loShFatcaDetailsContext[0].SHListedExch.ToString() select i).ToList();
                            // Each display field is written only when a combo item matched.
                            if (addressMatches.Count > 0)
                                _ShFatcaDetails.SHFatcaDetailsContext.cSHAddresstype = addressMatches.FirstOrDefault().DisplayMember.ToString();

                            if (serviceMatches.Count > 0)
                                _ShFatcaDetails.SHFatcaDetailsContext.cSHCorposervice = serviceMatches.FirstOrDefault().DisplayMember.ToString();

                            if (exchangeMatches.Count > 0)
                                _ShFatcaDetails.SHFatcaDetailsContext.cSHListedExch = exchangeMatches.FirstOrDefault().DisplayMember.ToString();
                        }
                    }

                    // Slot 34 holds the third holder's FATCA row. It is mapped the same way as
                    // slots 31 and 33, using the TH-prefixed fields.
                    List<ThirdHolderFatcaDetailsSC> loThFatcaDetailsContext = DeCompressor.Execute<List<ThirdHolderFatcaDetailsSC>>(lrReceive[34].ListItem);
                    if (loThFatcaDetailsContext != null)
                    {
                        if (loThFatcaDetailsContext.Count > 0)
                        {
                            _ThFatcaDetails.THFatcaDetailsContext = loThFatcaDetailsContext[0];
                            ComboBoxSource Type = _static.AddressType;
                            ComboBoxSource Service = _static.CorpServices;
                            ComboBoxSource Exch = _static.ExchangeName;
                            string _GetAddressCode = _ThFatcaDetails.ReturnCodeDesc(loThFatcaDetailsContext[0].THAddressTypeCode.ToString());
                            string _GetCorpServiceCode = _ThFatcaDetails.ReturnCodeDesc(loThFatcaDetailsContext[0].THCorpServicesCode.ToString());

                            List<ComboBoxData> addressMatches = (from i in Type where i.Code.ToString() == _GetAddressCode select i).ToList();
                            List<ComboBoxData> serviceMatches = (from i in Service where i.Code.ToString() == _GetCorpServiceCode select i).ToList();
                            List<ComboBoxData> exchangeMatches = (from i in Exch where i.Code.ToString() == loThFatcaDetailsContext[0].THListedExch.ToString() select i).ToList();
                            if (addressMatches.Count > 0)
                                _ThFatcaDetails.THFatcaDetailsContext.cTHAddresstype = addressMatches.FirstOrDefault().DisplayMember.ToString();

                            if (serviceMatches.Count > 0)
                                _ThFatcaDetails.THFatcaDetailsContext.cTHCorposervice = serviceMatches.FirstOrDefault().DisplayMember.ToString();

                            if (exchangeMatches.Count > 0)
                                _ThFatcaDetails.THFatcaDetailsContext.cTHListedExch = exchangeMatches.FirstOrDefault().DisplayMember.ToString();
                        }
                    }

                    // Slot 35 holds the non-individual FATCA row, and only its first row is bound.
                    List<NonIndFatcaDetailsSC> lstNonIndFatcaDetailsSC = DeCompressor.Execute<List<NonIndFatcaDetailsSC>>(lrReceive[35].ListItem);
                    if (lstNonIndFatcaDetailsSC != null)
                    {
                        if (lstNonIndFatcaDetailsSC.Count > 0)
                        {
                            _NonIndFatcaDetails.NonIndFatcaDetailsContext = lstNonIndFatcaDetailsSC[0];
                        }
                    }
                }
                else
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        // This runs only for the "Dummy" state. The focus change is queued on the
                        // dispatcher, so it happens after this handler returns.
                        _ClientInformation.txtFirstName.Focus();
                    });
                // From here on every section loads for both the "Dummy" and the normal path. Slot
                // 16 holds the combined bank, DP and other row.
                List<BankandDpOtherDetailsSC> lst_BankDPandOther = DeCompressor.Execute<List<BankandDpOtherDetailsSC>>(lrReceive[16].ListItem);
                if (lst_BankDPandOther != null)
                {
                    if (lst_BankDPandOther.Count > 0)
                        _BankDetails.BankDpDetailContext = lst_BankDPandOther[0];
                }

                // Slot 2 holds the bill row. It is bound only when the bill details control also
                // exists.
                List<BillDetailsSC> lst_billdetails = DeCompressor.Execute<List<BillDetailsSC>>(lrReceive[2].ListItem);
                if (lst_billdetails != null)
                {
                    if ((lst_billdetails.Count > 0) && (_BillDetails != null))
                    {
                        _BillDetails.BillDetailsContext = lst_billdetails[0];
                        // For an insert, the authorization date is overwritten with today's date,
                        // whatever the server sent.
                        if (CurrCRUDState == "Inserted")
                            _BillDetails.BillDetailsContext.Dauthorizationdate = DateTime.Today;
                    }
                }

                // Slot 0 holds the other-details row.
                List<OtherDetailsSC> lst_receive_OtherList = DeCompressor.Execute<List<OtherDetailsSC>>(lrReceive[0].ListItem);
                if (lst_receive_OtherList != null)
                {
                    if (lst_receive_OtherList.Count > 0)
                    {
                        _OtherDetails.OtherDetailContext = lst_receive_OtherList[0];
                        // The pay category is written straight into the combo box text, so it
                        // shows even without a matching item.
                        _OtherDetails.cbcClientPay.Text = lst_receive_OtherList[0].Cclientpaycategory;
                    }
                }

                // Slots 3 and 4 are bound as whole lists without a null check.
                _RemissierDetails.RemissierDetailContext = DeCompressor.Execute<List<RemissierDetailSC>>(lrReceive[3].ListItem);
                _RemissierDetails.RemissierExchDetailContext = DeCompressor.Execute<List<RemissierExchDetailSC>>(lrReceive[4].ListItem);

                // Slot 5 binds only its first row, and only when the list is non-empty.
                List<RemissierDetail1SC> lst_remdetail1 = DeCompressor.Execute<List<RemissierDetail1SC>>(lrReceive[5].ListItem);

                if (lst_remdetail1 != null)
                    if (lst_remdetail1.Count > 0)
                        _RemissierDetails1.RemissierDetail1Context = lst_remdetail1[0];
                // Slots 6 and 7 give the segment grid and the product list. Both are bound as
                // whole lists.
                _ProductDetails.grdSegment.ItemsSource = DeCompressor.Execute<List<SegmentActivationDetailsSC>>(lrReceive[6].ListItem);
                _ProductDetails.ProductDetailContext = DeCompressor.Execute<List<ProductActivationDetailsSC>>(lrReceive[7].ListItem);

                //EXTRA DETAILS
                List<ExtraDetailsSC> lst_ExtraDetailsSC = DeCompressor.Execute<List<ExtraDetailsSC>>(lrReceive[8].ListItem);
                // Slots 8, 9 and 10 feed the extra details tab. Each one binds its first row only
                // when present.
                List<WapServiceDetailsSC> lst_ExtraWapDetailsSC = DeCompressor.Execute<List<WapServiceDetailsSC>>(lrReceive[9].ListItem);
                List<ClientAccessPasswordSC> lst_ExtraClientDetailsSC = DeCompressor.Execute<List<ClientAccessPasswordSC>>(lrReceive[10].ListItem);

                if (lst_ExtraDetailsSC != null)
                    if (lst_ExtraDetailsSC.Count > 0)
                        _ExtraDetails.ExtraDetailContext = lst_ExtraDetailsSC[0];

                if (lst_ExtraWapDetailsSC != null)
                    if (lst_ExtraWapDetailsSC.Count > 0)
                        _ExtraDetails.EnableWapServiceContext = lst_ExtraWapDetailsSC[0];

                if (lst_ExtraClientDetailsSC != null)
                    if (lst_ExtraClientDetailsSC.Count > 0)
                        _ExtraDetails.EnableClientAcessContext = lst_ExtraClientDetailsSC[0];

                // Slot 12 holds the first KRA row.
                List<KraClientDetailsSC> lstkraClientDetailsSC = DeCompressor.Execute<List<KraClientDetailsSC>>(lrReceive[12].ListItem);
                if (lstkraClientDetailsSC != null)
                    if (lstkraClientDetailsSC.Count > 0)
                        _KRADetails1.KRADetails1Context = lstkraClientDetailsSC[0];

                // Slot 13 holds the second KRA row.
                List<KraClientDetailsIISC> lstkraClientDetailsIISC = DeCompressor.Execute<List<KraClientDetailsIISC>>(lrReceive[13].ListItem);
                if (lstkraClientDetailsIISC != null)
                    if (lstkraClientDetailsIISC.Count > 0)
                        _KRADetailsII.KRADetailsIIContext = lstkraClientDetailsIISC[0];

                // Slot 17 feeds the contract parameter grid directly, even when the list is null.
                List<ContractParameterSC> lst_ContractParam = DeCompressor.Execute<List<ContractParameterSC>>(lrReceive[17].ListItem);
                _InstParameter.grdContaram.ItemsSource = lst_ContractParam;

                // Slot 18 holds the institutional parameter row, and its first row is bound.
                List<InstitutionalParameterSC> lst_Receive3 = DeCompressor.Execute<List<InstitutionalParameterSC>>(lrReceive[18].ListItem);
                if (lst_Receive3 != null)
                {
                    if (lst_Receive3.Count > 0)
                        _InstParameter.InstitutionParameterContext = lst_Receive3[0];
                }
                // Slots 21 and 22 give the jobbing and delivery brokerage lists, which are bound
                // whole.
                _BrokerageI.JobbingDetailContext = DeCompressor.Execute<List<JobbingBrokSC>>(lrReceive[21].ListItem);
                _BrokerageI.DeliveryDetailContext = DeCompressor.Execute<List<DeliveryBrokSC>>(lrReceive[22].ListItem);

                // Slots 23 and 24 give the turnover and carry-forward brokerage lists.
                _BrokerageII.TurnoverDetailContext = DeCompressor.Execute<List<TurnoverBrokSC>>(lrReceive[23].ListItem);
                _BrokerageII.CarryfwdDetailContext = DeCompressor.Execute<List<CarryForwardBrokSC>>(lrReceive[24].ListItem);

                // Slot 25 holds the extra levies list. Slot 26 holds the extra charges, of which
                // only the first row is bound.
                _BrokerageIII.ExtraLeviesContext = DeCompressor.Execute<List<ExtraLeviesChargesSC>>(lrReceive[25].ListItem);
                List<ExtraChargesSC> lst_receive2 = DeCompressor.Execute<List<ExtraChargesSC>>(lrReceive[26].ListItem);
                if (lst_receive2 != null)
                {
                    if (lst_receive2.Count > 0)
                        _BrokerageIII.ExtraChargesContext = lst_receive2[0];
                }

                // Slot 27 holds the SMS list, which is bound whole.
                _SmsUserDefine.SmsDetailsContext = DeCompressor.Execute<List<SmsDetailsSC>>(lrReceive[27].ListItem);

                // Slot 28 holds the user-defined row. It becomes both the control's context and
                // its group box's DataContext.
                List<UserdefinedDetailsSC> lst_receive4 = DeCompressor.Execute<List<UserdefinedDetailsSC>>(lrReceive[28].ListItem);
                if (lst_receive4 != null)
                {
                    if (lst_receive4.Count > 0)
                    {
                        _SmsUserDefine.UserDefineDetailContext = lst_receive4[0];
                        _SmsUserDefine.grpUserDefined.DataContext = lst_receive4[0];
                    }
                }

                // Slot 36 holds the central KYC row.
                List<CentralKycDetailsSC> lst_receive5 = DeCompressor.Execute<List<CentralKycDetailsSC>>(lrReceive[36].ListItem);
                if (lst_receive5 != null)
                    if (lst_receive5.Count > 0)
                        _CentralKycDetails.CentralKycDetailContext = lst_receive5[0];

                // Slot 37 holds client information. Only three combo and checkbox values are taken
                // from it.
                List<ClientInformationSC> lstClientInformationSC = DeCompressor.Execute<List<ClientInformationSC>>(lrReceive[37].ListItem);
                if (lstClientInformationSC != null)
                {
                    if (lstClientInformationSC.Count > 0)
                    {
                        _ClientInformation.cbcUccService.Text = lstClientInformationSC[0].Uccservice;
                        _ClientInformation.cbcUccSubCat.Text = lstClientInformationSC[0].csubcatdesc;
                        // The check is case-sensitive, so only an exact "Y" ticks the minor
                        // account box.
                        _ClientInformation.chkminor1.IsChecked = (lstClientInformationSC[0].cMinoraccount == "Y");
                    }

                }

                // Slots 38 to 41 hold the second and third nominees and their guardians. Each
                // binds only its first row.
                List<SecondndNomineeDetailsSC> lst_receive6 = DeCompressor.Execute<List<SecondndNomineeDetailsSC>>(lrReceive[38].ListItem);
                List<SecondGuardiandetail> lst_receive7 = DeCompressor.Execute<List<SecondGuardiandetail>>(lrReceive[39].ListItem);
                List<ThirdNomineeDetailsSC> lst_receive8 = DeCompressor.Execute<List<ThirdNomineeDetailsSC>>(lrReceive[40].ListItem);
                List<ThirdGuardiandetails> lst_receive9 = DeCompressor.Execute<List<ThirdGuardiandetails>>(lrReceive[41].ListItem);

                if (lst_receive6 != null)
                {
                    if (lst_receive6.Count > 0)
                    {
                        _MinorDetails.SecondNominee = lst_receive6[0];
                        // The second nominee minor box is ticked only when its flag equals 1.
                        _MinorDetails.chkminor2.IsChecked = (lst_receive6[0].n2ndNnmonineeminorflag == 1);
                    }
                }

                if (lst_receive7 != null)
                {
                    if (lst_receive7.Count > 0)
                    {
                        _MinorDetails.SecondGurd = lst_receive7[0];
                    }
                }

                if (lst_receive8 != null)
                {
                    if (lst_receive8.Count > 0)
                    {
                        _MinorDetails.ThirdNominee = lst_receive8[0];
                        // The third nominee minor box follows the same rule: only a flag of 1
                        // ticks it.
                        _MinorDetails.chkminor3.IsChecked = (lst_receive8[0].n3rdNnmonineeminorflag == 1);
                    }
                }

                if (lst_receive9 != null)
                {
                    if (lst_receive9.Count > 0)
                        _MinorDetails.Thirdgurd = lst_receive9[0];
                }
                // Loading ends and the print, edit and delete buttons are enabled together only
                // after every slot has been processed without an exception.
                IsLoading = false;
                CRUD.SetEnable(ButtonType.Print | ButtonType.Edit | ButtonType.Delete, true);
            }
            else
            {
                // On failure the loading flag is cleared and the buttons are left unchanged, so
                // the record stays unavailable for edit or delete.
                IsLoading = false;
                MessageHelper.Show(e.Error);
            }
        }
        #endregion
    }
    #endregion
}
