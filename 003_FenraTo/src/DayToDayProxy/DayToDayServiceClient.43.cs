namespace FenraTo.DayToDayProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
        public void mtfstockmovementAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcClientfilter, string tcCalledFor, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                mtfstockmovementCompletedEventArgs e = default(mtfstockmovementCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllNBFCValuation(CurrentUserObj).mtfstockmovement(tdStartdate, tdEnddate, tnAngleselection, tcClientfilter, tcCalledFor);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.mtfstockmovement(tdStartdate, tdEnddate, tnAngleselection, tcClientfilter, tcCalledFor);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new mtfstockmovementCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abor?.Invoke(this, e);
                });
            });

        }

        public void getCompanyListAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdTransactiondate, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                getCompanyListCompletedEventArgs e = default(getCompanyListCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).getCompanyList(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getCompanyList(tnAngleselection, tcMainstring, tcSubstring, tdTransactiondate);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getCompanyListCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abos?.Invoke(this, e);
                });
            });

        }

        public void getCustodialTradesPOARequestAsync(System.DateTime dPOADate, string cScripfilter, System.DateTime tdFinancedate, string cCutOffTime, string OptionName, System.Nullable<System.DateTime> dEndDate, string vExchangeCode, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                getCustodialTradesPOARequestCompletedEventArgs e = default(getCustodialTradesPOARequestCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).getCustodialTradesPOARequest(dPOADate, cScripfilter, tdFinancedate, cCutOffTime, OptionName, dEndDate, vExchangeCode);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getCustodialTradesPOARequest(dPOADate, cScripfilter, tdFinancedate, cCutOffTime, OptionName, dEndDate, vExchangeCode);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getCustodialTradesPOARequestCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abot?.Invoke(this, e);
                });
            });

        }

        public void getCustodialTradesNonPOARequestAsync(System.DateTime dPOADate, string cClientFilter, string cScripFilter, System.DateTime tdFinanceDate, string OptionName, string vExchangeCode, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                getCustodialTradesNonPOARequestCompletedEventArgs e = default(getCustodialTradesNonPOARequestCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).getCustodialTradesNonPOARequest(dPOADate, cClientFilter, cScripFilter, tdFinanceDate, OptionName, vExchangeCode);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getCustodialTradesNonPOARequest(dPOADate, cClientFilter, cScripFilter, tdFinanceDate, OptionName, vExchangeCode);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getCustodialTradesNonPOARequestCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abou?.Invoke(this, e);
                });
            });

        }

        public void setCustodialTradesPOARequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, bool IsNonPOA, System.Nullable<System.DateTime> dEndDate, string cCutOffTime, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                string returnValue;

                setCustodialTradesPOARequestCompletedEventArgs e = default(setCustodialTradesPOARequestCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = string.Empty;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).setCustodialTradesPOARequest(tcPoaxmlfile, tdPoadate, dEndDate, cCutOffTime, IsNonPOA);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.setCustodialTradesPOARequest(tcPoaxmlfile, tdPoadate, dEndDate, cCutOffTime, IsNonPOA);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new setCustodialTradesPOARequestCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abov?.Invoke(this, e);
                });
            });

        }

        public void setOfferForSaleRequestAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string vExchangeCode, string vOptionType, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                setOfferForSaleRequestCompletedEventArgs e = default(setOfferForSaleRequestCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).setOfferForSaleRequest(tcPoaxmlfile, tdPoadate, vExchangeCode, vOptionType);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.setOfferForSaleRequest(tcPoaxmlfile, tdPoadate, vExchangeCode, vOptionType);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new setOfferForSaleRequestCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpa?.Invoke(this, e);
                });
            });

        }

        public void GetExchangeListAsync(string mFilterString, string vOptionType, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                FenraTo.MasterProxy.GetExchangeListCompletedEventArgs e = default(FenraTo.MasterProxy.GetExchangeListCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).GetExchangeList(mFilterString, vOptionType);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.GetExchangeList(mFilterString, vOptionType);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new FenraTo.MasterProxy.GetExchangeListCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpb?.Invoke(this, e);
                });
            });
        }

        public void OfferForSellExportAsync(System.DateTime dPOADate, string cScripfilter, string vExchangeCode, string vExchangeOperation, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                Model.clsZipFile ExportDataView;
                object returnValue;

                OfferForSellExportCompletedEventArgs e = default(OfferForSellExportCompletedEventArgs);

                System.Exception err = default(System.Exception);

                ExportDataView = null;
                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.Demat_Stock_Transfer.bllCustodialTradesPOARequest(CurrentUserObj).OfferForSellExport(dPOADate, cScripfilter, vExchangeCode, vExchangeOperation, ref ExportDataView);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.OfferForSellExport(dPOADate, cScripfilter, vExchangeCode, vExchangeOperation, out ExportDataView);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new OfferForSellExportCompletedEventArgs(new object[] {
                        returnValue, ExportDataView}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpc?.Invoke(this, e);
                });
            });

        }

        public void GetPOADivAllocationAsync(System.Collections.Generic.List<Model.BeneficiaryDivAllocationSC> mList, string tcScripcode, System.DateTime tdRecorddate, double tnRatepershare, System.DateTime tdEnddate, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                GetPOADivAllocationCompletedEventArgs e = default(GetPOADivAllocationCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).GetPOADivAllocation(mList, tcScripcode, tdRecorddate, tnRatepershare, tdEnddate);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.GetPOADivAllocation(mList, tcScripcode, tdRecorddate, tnRatepershare, tdEnddate);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new GetPOADivAllocationCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpg?.Invoke(this, e);
                });
            });

        }

        public void SavePoaDivallocAsync(string tcXmlFile, System.DateTime tdRecorddate, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                string returnValue;

                SavePoaDivallocCompletedEventArgs e = default(SavePoaDivallocCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).SavePoaDivalloc(tcXmlFile, tdRecorddate);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.SavePoaDivalloc(tcXmlFile, tdRecorddate);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new SavePoaDivallocCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abph?.Invoke(this, e);
                });
            });

        }

        public void CheckSoftwareInstalledAsync(object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                System.Collections.Generic.List<Model.tblld> returnValue;
                string IsSoftwareUsed;

                CheckSoftwareInstalledCompletedEventArgs e = default(CheckSoftwareInstalledCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;
                IsSoftwareUsed = string.Empty;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllMenuLevelSecurities(CurrentUserObj).CheckSoftwareInstalled(ref IsSoftwareUsed);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.CheckSoftwareInstalled(out IsSoftwareUsed);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new CheckSoftwareInstalledCompletedEventArgs(new object[] {
                        returnValue, IsSoftwareUsed}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpi?.Invoke(this, e);
                });
            });

        }

        public void GetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cStatus, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                GetIpvDetailsCompletedEventArgs e = default(GetIpvDetailsCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.General_Deductions.bllIpvDetails(CurrentUserObj).GetIpvDetails(dStartDate, dEndDate, cClientCode, cStatus);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.GetIpvDetails(dStartDate, dEndDate, cClientCode, cStatus);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new GetIpvDetailsCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpp?.Invoke(this, e);
                });
            });

        }

        public void SetIpvDetailsAsync(System.DateTime dStartDate, System.DateTime dEndDate, string cClientCode, string cFileName, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                SetIpvDetailsCompletedEventArgs e = default(SetIpvDetailsCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.General_Deductions.bllIpvDetails(CurrentUserObj).SetIpvDetails(dStartDate, dEndDate, cClientCode, cFileName);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.SetIpvDetails(dStartDate, dEndDate, cClientCode, cFileName);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new SetIpvDetailsCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpq?.Invoke(this, e);
                });
            });
        }

        public void GetIpvDocumentDetailsAsync(System.DateTime dReceiptDate, string cClientCode, string cMobileNo, string cDocumentType, string cStatus, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                GetIpvDocumentDetailsCompletedEventArgs e = default(GetIpvDocumentDetailsCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.DayToDay.General_Deductions.bllIpvDetails(CurrentUserObj).GetIpvDocumentDetails(dReceiptDate, cClientCode, cMobileNo, cDocumentType, cStatus);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.GetIpvDocumentDetails(dReceiptDate, cClientCode, cMobileNo, cDocumentType, cStatus);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new GetIpvDocumentDetailsCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpr?.Invoke(this, e);
                });
            });

        }

        public void GetsearchtdsClientAsync(string tcFirmnumber, string tcFiltercond, string tcBranchFilter, string tcSubstring, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                GetsearchtdsClientCompletedEventArgs e = default(GetsearchtdsClientCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllBeneficiaryDivAllocation(CurrentUserObj).getSearchtdsClientlist(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.GetsearchtdsClient(tcFirmnumber, tcFiltercond, tcBranchFilter, tcSubstring);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new GetsearchtdsClientCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abps?.Invoke(this, e);
                });
            });

        }

        public void UpdatePoatoMarginPledgeAsync(string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachinIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                string returnValue;

                UpdatePoatoMarginPledgeCompletedEventArgs e = default(UpdatePoatoMarginPledgeCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllPoaMarginPledgeRequest(CurrentUserObj).UpdatePoatoMarginPledge(tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachinIP, tcEntryDoneAt, tdExecutiondate);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.UpdatePoatoMarginPledge(tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachinIP, tcEntryDoneAt, tdExecutiondate);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new UpdatePoatoMarginPledgeCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpu?.Invoke(this, e);
                });
            });

        }

        public void getPoatoMarginPledgeAsync(System.DateTime tdPoadate, string tcScripfilter, string tcClientfilter, System.DateTime tdMarketdate, string tcPledgeedpcode, string tcPledgeedpid, int tnAngleselection, string tcOptiontype, string tcXmlfile, object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                getPoatoMarginPledgeCompletedEventArgs e = default(getPoatoMarginPledgeCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllPoaMarginPledgeRequest(CurrentUserObj).getPoatoMarginPledge(tdPoadate, tcScripfilter, tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlfile);
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getPoatoMarginPledge(tdPoadate, tcScripfilter, tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlfile);
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getPoatoMarginPledgeCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpt?.Invoke(this, e);
                });
            });

        }

        public void getPledgeExecutiondtAsync(object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                string returnValue;

                getPledgeExecutiondtCompletedEventArgs e = default(getPledgeExecutiondtCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllPoaMarginPledgeRequest(CurrentUserObj).getPledgeExecutiondt();
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getPledgeExecutiondt();
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getPledgeExecutiondtCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpw?.Invoke(this, e);
                });
            });

        }

        public void getproductdetailsAsync(object userState) {
            System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                object returnValue;

                getproductdetailsCompletedEventArgs e = default(getproductdetailsCompletedEventArgs);

                System.Exception err = default(System.Exception);

                returnValue = null;

                try {

                    if (TwoTier) {
                        returnValue = new BLL.bllAutoDematModification(CurrentUserObj).getproductdetails();
                    } else {
                        DayToDayService ws = DayToDayProxy.ServiceFactory.CreateDayToDayClient();

                        returnValue = ws.getproductdetails();
                    }
                } catch (System.Exception ex) {
                    err = ex;
                }

                e = new getproductdetailsCompletedEventArgs(new object[] {
                        returnValue}, err, false, userState);

                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)delegate {
                    abpx?.Invoke(this, e);
                });
            });

        }
    }
}
