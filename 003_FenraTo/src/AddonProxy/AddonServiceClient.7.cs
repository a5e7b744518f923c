namespace FenraTo.AddonProxy {
    using System.ServiceModel;
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        /// <summary>
        /// OptionName goes unchanged to the server. The proxy does no null or empty check.
        /// </summary>
        public void GetOffSetDetailsAsync(string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetOffSetDetails(delegate (System.IAsyncResult resultp) {
                        GetOffSetDetailsCompletedEventArgs e = new GetOffSetDetailsCompletedEventArgs(null, null, false, null);
                                }, userState ,OptionName);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Both strings are forwarded as given. A null is sent as null.
        /// </summary>
        public void ClientDatatableAsync(string ctxtOffsetac, string SubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.ClientDatatable(delegate (System.IAsyncResult resultp) {
                        ClientDatatableCompletedEventArgs e = new ClientDatatableCompletedEventArgs(null, null, false, null);
                                }, userState ,ctxtOffsetac,  SubString);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The list reference is captured by the task, so changes the caller makes to it before the
        /// task runs can be seen by the request.
        /// </summary>
        public void OffsetdrcrexeprAsync(System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.Offsetdrcrexepr(delegate (System.IAsyncResult resultp) {
                        OffsetdrcrexeprCompletedEventArgs e = new OffsetdrcrexeprCompletedEventArgs(null, null, false, null);
                                }, userState ,vGetOffDeCrExeParm);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// UserConfig is captured by reference in the task delegate, not copied here.
        /// </summary>
        public void UserConfigAsync(Model.Login.modUserConfig UserConfig, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.UserConfig(delegate (System.IAsyncResult resultp) {
                        UserConfigCompletedEventArgs e = new UserConfigCompletedEventArgs(null, null, false, null);
                                }, userState ,UserConfig);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void getUserConfigDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getUserConfigDetails(delegate (System.IAsyncResult resultp) {
                        getUserConfigDetailsCompletedEventArgs e = new getUserConfigDetailsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void GetCompanyMastertDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetCompanyMastertDetails(delegate (System.IAsyncResult resultp) {
                        GetCompanyMastertDetailsCompletedEventArgs e = new GetCompanyMastertDetailsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void GetReportSettingsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetReportSettings(delegate (System.IAsyncResult resultp) {
                        GetReportSettingsCompletedEventArgs e = new GetReportSettingsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// ID and lcAction are forwarded positionally after userState.
        /// </summary>
        public void UpdateSelectedTemplateAsync(int ID, string lcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.UpdateSelectedTemplate(delegate (System.IAsyncResult resultp) {
                        UpdateSelectedTemplateCompletedEventArgs e = new UpdateSelectedTemplateCompletedEventArgs(null, null, false, null);
                                }, userState ,ID,  lcAction);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void GetAllTemplatesAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetAllTemplates(delegate (System.IAsyncResult resultp) {
                        GetAllTemplatesCompletedEventArgs e = new GetAllTemplatesCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Nine arguments follow userState. The int and DateTime pairs sit next to each other, so
        /// their order must be kept exactly as the contract declares.
        /// </summary>
        public void LD_GetNorkomMastAsync(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    // tdFromDate and tdToDate are both DateTime, so passing them swapped compiles
                    // without error.
                    base.Channel.LD_GetNorkomMast(delegate (System.IAsyncResult resultp) {
                        LD_GetNorkomMastCompletedEventArgs e = new LD_GetNorkomMastCompletedEventArgs(null, null, false, null);
                                }, userState ,tnEntireDate,  tnEntireModified,  tdFromDate,  tdToDate,  tnEntireBranch,  tcBrcode,  tnEntireRegion,  tcRegCode,  p_Error);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void getNorkomMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getNorkomMasterDetails(delegate (System.IAsyncResult resultp) {
                        getNorkomMasterDetailsCompletedEventArgs e = new getNorkomMasterDetailsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void getMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getMasterDetails(delegate (System.IAsyncResult resultp) {
                        getMasterDetailsCompletedEventArgs e = new getMasterDetailsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// p_Error is a plain string parameter, so any value the server sets for it cannot come
        /// back through this argument.
        /// </summary>
        public void fnClientValidateAsync(string p_str, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.fnClientValidate(delegate (System.IAsyncResult resultp) {
                        fnClientValidateCompletedEventArgs e = new fnClientValidateCompletedEventArgs(null, null, false, null);
                                }, userState ,p_str,  p_Error);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// p_Error is passed by value here as well, so nothing written to it server-side returns to
        /// the caller.
        /// </summary>
        public void getClientDetailsAsync(int tnRowHandle, string tcClientCode, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getClientDetails(delegate (System.IAsyncResult resultp) {
                        getClientDetailsCompletedEventArgs e = new getClientDetailsCompletedEventArgs(null, null, false, null);
                                }, userState ,tnRowHandle,  tcClientCode,  p_Error);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Three strings go out in the order tcAcCode, tcCheque, p_Error. A mix-up between them
        /// compiles without error.
        /// </summary>
        public void getChequeDetailsAsync(string tcAcCode, string tcCheque, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getChequeDetails(delegate (System.IAsyncResult resultp) {
                        getChequeDetailsCompletedEventArgs e = new getChequeDetailsCompletedEventArgs(null, null, false, null);
                                }, userState ,tcAcCode,  tcCheque,  p_Error);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// tnCorrelate comes first, followed by three strings in contract order.
        /// </summary>
        public void getClientFilterAsync(int tnCorrelate, string tcSeriesBrCode, string tcSearchFilter, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getClientFilter(delegate (System.IAsyncResult resultp) {
                        getClientFilterCompletedEventArgs e = new getClientFilterCompletedEventArgs(null, null, false, null);
                                }, userState ,tnCorrelate,  tcSeriesBrCode,  tcSearchFilter,  p_Error);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// All four arguments are strings, so their order is the only thing tying each to its
        /// contract parameter.
        /// </summary>
        public void UpdateAutoCashBankAsync(string p_ComionStr, string p_LoginDet, string p_Str, string p_msg, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.UpdateAutoCashBank(delegate (System.IAsyncResult resultp) {
                        UpdateAutoCashBankCompletedEventArgs e = new UpdateAutoCashBankCompletedEventArgs(null, null, false, null);
                                }, userState ,p_ComionStr,  p_LoginDet,  p_Str,  p_msg);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Here Clientcode comes before the dates.
        /// </summary>
        public void getDigitalContractAsync(string Clientcode, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getDigitalContract(delegate (System.IAsyncResult resultp) {
                        getDigitalContractCompletedEventArgs e = new getDigitalContractCompletedEventArgs(null, null, false, null);
                                }, userState ,Clientcode,  StartDate,  EndDate);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Here the dates come first and the client code last, the reverse of
        /// getDigitalContractAsync. Callers moving between the two must reorder their arguments.
        /// </summary>
        public void getDigitalContractClientAsync(System.DateTime StartDate, System.DateTime EndDate, string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getDigitalContractClient(delegate (System.IAsyncResult resultp) {
                        getDigitalContractClientCompletedEventArgs e = new getDigitalContractClientCompletedEventArgs(null, null, false, null);
                                }, userState ,StartDate,  EndDate,  tcClientCode);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The list is captured by reference. An empty list is forwarded as is.
        /// </summary>
        public void DigtalContractAsync(System.Collections.Generic.List<Model.DigitalContract> _DigCont, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.DigtalContract(delegate (System.IAsyncResult resultp) {
                        DigtalContractCompletedEventArgs e = new DigtalContractCompletedEventArgs(null, null, false, null);
                                }, userState ,_DigCont);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes the same list type as DigtalContractAsync but calls a different channel operation.
        /// </summary>
        public void DigtalContractSaveAsync(System.Collections.Generic.List<Model.DigitalContract> _DigCont, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.DigtalContractSave(delegate (System.IAsyncResult resultp) {
                        DigtalContractSaveCompletedEventArgs e = new DigtalContractSaveCompletedEventArgs(null, null, false, null);
                                }, userState ,_DigCont);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Three role strings are forwarded in Add, Edit, Delete order.
        /// </summary>
        public void CommonRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.CommonRolesDetails(delegate (System.IAsyncResult resultp) {
                        CommonRolesDetailsCompletedEventArgs e = new CommonRolesDetailsCompletedEventArgs(null, null, false, null);
                                }, userState ,AddRole,  EditRole,  DeleteRole);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The start and end strings are forwarded without any range check, so a start after the
        /// end reaches the server unchanged.
        /// </summary>
        public void SPBulkVouchDelAsync(string tcStarVou, string tcEndVou, string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.SPBulkVouchDel(delegate (System.IAsyncResult resultp) {
                        SPBulkVouchDelCompletedEventArgs e = new SPBulkVouchDelCompletedEventArgs(null, null, false, null);
                                }, userState ,tcStarVou,  tcEndVou,  Option);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Three strings are forwarded positionally in the declared order.
        /// </summary>
        public void LASClientAutoMarkupAsync(string FirmNumber, string FinancialYear, string SecondFimrnumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.LASClientAutoMarkup(delegate (System.IAsyncResult resultp) {
                        LASClientAutoMarkupCompletedEventArgs e = new LASClientAutoMarkupCompletedEventArgs(null, null, false, null);
                                }, userState ,FirmNumber,  FinancialYear,  SecondFimrnumber);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The list is captured by reference. An empty list is forwarded as is.
        /// </summary>
        public void ShortageTradeFileScAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.ShortageTradeFileSc(delegate (System.IAsyncResult resultp) {
                        ShortageTradeFileScCompletedEventArgs e = new ShortageTradeFileScCompletedEventArgs(null, null, false, null);
                                }, userState ,lstShortageTrade);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Uses the same list element type as the other margin-list calls in this class.
        /// </summary>
        public void getArbitrialCloseOutAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getArbitrialCloseOut(delegate (System.IAsyncResult resultp) {
                        getArbitrialCloseOutCompletedEventArgs e = new getArbitrialCloseOutCompletedEventArgs(null, null, false, null);
                                }, userState ,lstArbitrialCloseOut);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }

        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void ExchangeMasterAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.ExchangeMaster(delegate (System.IAsyncResult resultp) {
                        ExchangeMasterCompletedEventArgs e = new ExchangeMasterCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The parameter has the same name as the method and is forwarded as a string.
        /// </summary>
        public void NilBrokerageAsync(string NilBrokerage, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.NilBrokerage(delegate (System.IAsyncResult resultp) {
                        NilBrokerageCompletedEventArgs e = new NilBrokerageCompletedEventArgs(null, null, false, null);
                                }, userState ,NilBrokerage);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// tnReInitilization is a string despite its prefix, and is sent as given.
        /// </summary>
        public void JournalVoucherReinitilizeAsync(string VoucherType, string tnReInitilization, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.JournalVoucherReinitilize(delegate (System.IAsyncResult resultp) {
                        JournalVoucherReinitilizeCompletedEventArgs e = new JournalVoucherReinitilizeCompletedEventArgs(null, null, false, null);
                                }, userState ,VoucherType,  tnReInitilization);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void GetTotalVoucherAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetTotalVoucher(delegate (System.IAsyncResult resultp) {
                        GetTotalVoucherCompletedEventArgs e = new GetTotalVoucherCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The parameter name matches getBasketBreakupAsync, but this method calls GetHavalaCopySC.
        /// </summary>
        public void GetHavalaCopySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetHavalaCopySC(delegate (System.IAsyncResult resultp) {
                        GetHavalaCopySCCompletedEventArgs e = new GetHavalaCopySCCompletedEventArgs(null, null, false, null);
                                }, userState ,lstBasketBreakUp);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Same list type and parameter name as GetHavalaCopySCAsync, but this method calls
        /// GetCommodityDeliverySC.
        /// </summary>
        public void GetCommodityDeliverySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetCommodityDeliverySC(delegate (System.IAsyncResult resultp) {
                        GetCommodityDeliverySCCompletedEventArgs e = new GetCommodityDeliverySCCompletedEventArgs(null, null, false, null);
                                }, userState ,lstBasketBreakUp);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Only the list is sent besides userState.
        /// </summary>
        public void ProductStockMovementAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.ProductStockMovement(delegate (System.IAsyncResult resultp) {
                        ProductStockMovementCompletedEventArgs e = new ProductStockMovementCompletedEventArgs(null, null, false, null);
                                }, userState ,lstProductStockMovement);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }

        /// <summary>
        /// Nine arguments with ints and strings interleaved. Order must match the contract exactly,
        /// since swapping lnSegment and Segment changes types but other swaps compile without
        /// error.
        /// </summary>
        public void EffectiveLedgerBalSCAsync(string ClientCode, int lnSegment, string Segment, System.DateTime TransDate, int lnExportclearbalance, int lnForthadddr, string tcOption, string tcMainstring, int tnEntirecompanies, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.EffectiveLedgerBalSC(delegate (System.IAsyncResult resultp) {
                        EffectiveLedgerBalSCCompletedEventArgs e = new EffectiveLedgerBalSCCompletedEventArgs(null, null, false, null);
                                }, userState ,ClientCode,  lnSegment,  Segment,  TransDate,  lnExportclearbalance,  lnForthadddr,  tcOption,  tcMainstring,  tnEntirecompanies);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Uses the same element type as UnMarkBankReconAsync but sends no option string.
        /// </summary>
        public void BankResponseFileSCAsync(System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.BankResponseFileSC(delegate (System.IAsyncResult resultp) {
                        BankResponseFileSCCompletedEventArgs e = new BankResponseFileSCCompletedEventArgs(null, null, false, null);
                                }, userState ,lstBankResponse);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The list comes before the date.
        /// </summary>
        public void NoDmtDeliverySCAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery, System.DateTime tdTransDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.NoDmtDeliverySC(delegate (System.IAsyncResult resultp) {
                        NoDmtDeliverySCCompletedEventArgs e = new NoDmtDeliverySCCompletedEventArgs(null, null, false, null);
                                }, userState ,lstNoDmtDelivery,  tdTransDate);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void RefreshMisMarketRateScAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.RefreshMisMarketRateSc(delegate (System.IAsyncResult resultp) {
                        RefreshMisMarketRateScCompletedEventArgs e = new RefreshMisMarketRateScCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The list is captured by reference until the task runs.
        /// </summary>
        public void SaveMarketRateAsync(System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.SaveMarketRate(delegate (System.IAsyncResult resultp) {
                        SaveMarketRateCompletedEventArgs e = new SaveMarketRateCompletedEventArgs(null, null, false, null);
                                }, userState ,lstMisMarketRateData);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// tnSettlement sits between strings, so it cannot be confused with them at compile time.
        /// </summary>
        public void GetCALTATRAContractSpecificationAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetCALTATRAContractSpecification(delegate (System.IAsyncResult resultp) {
                        GetCALTATRAContractSpecificationCompletedEventArgs e = new GetCALTATRAContractSpecificationCompletedEventArgs(null, null, false, null);
                                }, userState ,tcExchangecode,  tcBooktypecode,  tnSettlement,  tcScripmasterfile);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// The two dates come before OptionName. Swapping the dates compiles without error.
        /// </summary>
        public void GetSolvazaScripAsync(System.DateTime tdFromDate, System.DateTime tdToDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetSolvazaScrip(delegate (System.IAsyncResult resultp) {
                        GetSolvazaScripCompletedEventArgs e = new GetSolvazaScripCompletedEventArgs(null, null, false, null);
                                }, userState ,tdFromDate,  tdToDate,  OptionName);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// From and to dates are forwarded unchanged. Nothing here checks that from is before to.
        /// </summary>
        public void AuditNotionalMFScAsync(System.DateTime tdFromDate, System.DateTime tdToDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.AuditNotionalMFSc(delegate (System.IAsyncResult resultp) {
                        AuditNotionalMFScCompletedEventArgs e = new AuditNotionalMFScCompletedEventArgs(null, null, false, null);
                                }, userState ,tdFromDate,  tdToDate);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes no arguments beyond userState.
        /// </summary>
        public void GetBranchDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.GetBranchDetails(delegate (System.IAsyncResult resultp) {
                        GetBranchDetailsCompletedEventArgs e = new GetBranchDetailsCompletedEventArgs(null, null, false, null);
                                }, userState);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// Takes a single parameter object, unlike OffsetdrcrexeprAsync, which takes a list.
        /// </summary>
        public void SebiMtfOffsetdrcrAsync(Model.OffDeCrExeParm vGetOffDeCrExeParm, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.SebiMtfOffsetdrcr(delegate (System.IAsyncResult resultp) {
                        SebiMtfOffsetdrcrCompletedEventArgs e = new SebiMtfOffsetdrcrCompletedEventArgs(null, null, false, null);
                                }, userState ,vGetOffDeCrExeParm);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
        /// <summary>
        /// vRecordnumber may be null and is forwarded together with AllRecords.
        /// </summary>
        public void getHRTEntryDetailsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                try {
                    base.Channel.getHRTEntryDetails(delegate (System.IAsyncResult resultp) {
                        getHRTEntryDetailsCompletedEventArgs e = new getHRTEntryDetailsCompletedEventArgs(null, null, false, null);
                                }, userState ,vRecordnumber,  AllRecords);
                } catch (System.Exception ex) {
                    if ((((System.ServiceModel.ICommunicationObject)(this)).State == System.ServiceModel.CommunicationState.Closed)) {
                    }
                    else {
                        ((System.ServiceModel.ICommunicationObject)(this)).Abort();
                    }
                }
            });
        }
    }
}
