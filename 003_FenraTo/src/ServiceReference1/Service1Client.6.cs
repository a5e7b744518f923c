#pragma warning disable 1591

namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        public void getSettlementmasterAsync(int tnDatasessionid, int tnAngleselection, string tcDatacriteria, string p_UserName, string p_Password, string tcDatastring, string tcFirmnumber, string tcFinancialyear, string tcExchangecode, string tcBooktypecode, int tnSettlement, System.DateTime tdTransactiondate, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                string[] loSettlement = { };
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) {
                        inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        results = inst.getSettlementmaster(tnDatasessionid, tnAngleselection, tcDatacriteria, p_UserName, p_Password, tcDatastring, tcFirmnumber, tcFinancialyear, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, ref p_Error, loSettlement);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        results = await cl.getSettlementmasterAsync(tnDatasessionid, tnAngleselection, tcDatacriteria, p_UserName, p_Password, tcDatastring, tcFirmnumber, tcFinancialyear, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, p_Error);
                    }
                    loSettlement = ((string[])(results[0]));
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    getSettlementmasterCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.getSettlementmasterCompletedEventArgs(results, _Exception, false, userState));
                }));
            });
        }

        public void getsetupparametersAsync(int tnDatasessionid, int tnAngleselection, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                string[] loSystemsetup = { };
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) {
                        inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        results = inst.getsetupparameters(tnDatasessionid, tnAngleselection, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error, loSystemsetup);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        results = await cl.getsetupparametersAsync(tnDatasessionid, tnAngleselection, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, p_Error);
                    }
                    loSystemsetup = ((string[])(results[0]));
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    getsetupparametersCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.getsetupparametersCompletedEventArgs(results, _Exception, false, userState));
                }));
            });
        }

        public void getFirmRightsAsync(int tnTransactiontype, string tcTransactioncriteria, string p_UserName, string p_Password, string p_Datastring, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string LoginDateTime = string.Empty;
                Model.clsZipFile clsDisclaimer = null;
                bool OleClass = false;
                System.Collections.Generic.List<Model.tblld> tblOTPDet = new System.Collections.Generic.List<Model.tblld>();
                string EmployeeID = string.Empty;
                string Employeepass = string.Empty;
                string HOLoginIpFilter = string.Empty;
                string PassGrace = string.Empty;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.getFirmRights(ref LoginDateTime, ref clsDisclaimer, ref OleClass , ref EmployeeID , ref Employeepass , ref HOLoginIpFilter , ref PassGrace , ref tblOTPDet, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.getFirmRights(out LoginDateTime, out clsDisclaimer, out OleClass, out EmployeeID, out Employeepass, out HOLoginIpFilter, out PassGrace, out tblOTPDet, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    getFirmRightsCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.getFirmRightsCompletedEventArgs(new object[] {
                                mResult, LoginDateTime, clsDisclaimer ,OleClass , EmployeeID , Employeepass , HOLoginIpFilter , PassGrace , p_Error ,tblOTPDet }, _Exception, false, userState));
                }));
            });
        }

        public void LD_KYCDatatableAsync(string p_SQL, string p_UserName, string p_Password, string p_Datastring, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_KYCDatatable(p_SQL, p_UserName, p_Password, p_Datastring, tcFirmnumber, tcFinancialyear,ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_KYCDatatable(p_SQL, p_UserName, p_Password, p_Datastring, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_KYCDatatableCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_SetJob_CollAsync(System.Collections.Generic.List<string> tcJobName, System.Collections.Generic.List<string> tcJobUrl, System.Collections.Generic.List<string> tcStartDate, System.Collections.Generic.List<string> tcHour, System.Collections.Generic.List<string> tcMinuts, System.Collections.Generic.List<string> tcUserid, System.Collections.Generic.List<string> tcUserpass, System.Collections.Generic.List<string> tcDatastring, System.Collections.Generic.List<string> Freq, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                System.Collections.Generic.List<string> tboolinsert = default(System.Collections.Generic.List<string>);
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) {
                        inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        results = inst.LD_SetJob_Coll(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq, out tboolinsert);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        results = await cl.LD_SetJob_CollAsync(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
                    }
                    tboolinsert = ((System.Collections.Generic.List<string>)(results[0]));
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_SetJob_CollCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_SetJob_CollCompletedEventArgs(results, _Exception, false, userState));
                }));
            });
        }

        public void LD_DatatableAsync(byte[] p_value, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_Datatable(p_value, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_Datatable(p_value, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_DatatableCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_SetJobAsync(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                System.Collections.Generic.List<string> tboolinsert = default(System.Collections.Generic.List<string>);
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) {
                        inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        results = inst.LD_SetJob(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq, out tboolinsert);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        results = await cl.LD_SetJobAsync(tcJobName, tcJobUrl, tcStartDate, tcHour, tcMinuts, tcUserid, tcUserpass, tcDatastring, Freq);
                    }
                    tboolinsert = ((System.Collections.Generic.List<string>)(results[0]));
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_SetJobCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_SetJobCompletedEventArgs(results, _Exception, false, userState));
                }));
            });
        }

        public void LD_DataSetAsync(byte[] p_value, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_DataSet(p_value, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_DataSet(p_value, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_DataSetCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_DataSetCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void GetDateAsync(System.DateTime tdTransactiondate, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                System.DateTime mResult = default(System.DateTime);
                try {
                    mResult = await base.Channel.GetDateAsync(tdTransactiondate);
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    GetDateCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.GetDateCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                }));
            });
        }

        public void LD_GetbrokerageOnlineOfflineAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, string tcUserid, string tcUserpass, string lcDataString, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, string p_Error, string p_Date, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_GetbrokerageOnlineOffline(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tcUserid, tcUserpass, lcDataString, tcFirmnumber, tcFinancialyear, lcXmlFileName, ref p_Error, ref p_Date);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_GetbrokerageOnlineOffline(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tcUserid, tcUserpass, lcDataString, tcFirmnumber, tcFinancialyear, lcXmlFileName, ref p_Error, ref p_Date);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_GetbrokerageOnlineOfflineCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_GetbrokerageOnlineOfflineCompletedEventArgs(new object[] {
                                mResult, p_Error, p_Date}, _Exception, false, userState));
                }));
            });
        }

        public void LD_GetServicetaxPayableAsync(System.DateTime tdFromdate, System.DateTime tdTodate, string tcScripcharges, string tcTrxCharges, string tcSebifees, string tcMultifirm, string tcUserid, string tcUserpass, string tcFinancialyear, string lcDataString, string tcFirmnumber, string p_Error, string p_Date, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_GetServicetaxPayable(tdFromdate, tdTodate, tcScripcharges, tcTrxCharges, tcSebifees, tcMultifirm, tcUserid, tcUserpass, tcFinancialyear, lcDataString, tcFirmnumber, ref p_Error, ref p_Date);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_GetServicetaxPayable(tdFromdate, tdTodate, tcScripcharges, tcTrxCharges, tcSebifees, tcMultifirm, tcUserid, tcUserpass, tcFinancialyear, lcDataString, tcFirmnumber, ref p_Error, ref p_Date);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_GetServicetaxPayableCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_GetServicetaxPayableCompletedEventArgs(new object[] {
                                mResult, p_Error, p_Date}, _Exception, false, userState));
                }));
            });
        }

        public void LD_GetNrifileExportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBankCode, string tcStartClientCode, string tcEndClientCode, string tcFirmnumber, string tcBankAccount, string tcFileFormat, string tcFinancialyear, int tnUccClientCategory, string tcUserid, string tcUserpass, string lcDataString, string p_Error, string p_Date, int tnExportTerminalcode, int tnConsolidate, int tnClearing, int tnClubpurchasesales, string tcStartFamilyCode, string tcEndFamilyCode, string tcBranchCode, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                Model.clsZipFile loNriDetails = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_GetNrifileExport(tdStartdate, tdEnddate, tcBankCode, tcStartClientCode, tcEndClientCode, tcFirmnumber, tcBankAccount, tcFileFormat, tcFinancialyear, tnUccClientCategory, tcUserid, tcUserpass, lcDataString, ref loNriDetails, ref p_Error, ref p_Date, tnExportTerminalcode, tnConsolidate, tnClearing, tnClubpurchasesales, tcStartFamilyCode, tcEndFamilyCode, tcBranchCode);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_GetNrifileExport(out loNriDetails, tdStartdate, tdEnddate, tcBankCode, tcStartClientCode, tcEndClientCode, tcFirmnumber, tcBankAccount, tcFileFormat, tcFinancialyear, tnUccClientCategory, tcUserid, tcUserpass, lcDataString, ref p_Error, ref p_Date, tnExportTerminalcode, tnConsolidate, tnClearing, tnClubpurchasesales, tcStartFamilyCode, tcEndFamilyCode, tcBranchCode);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_GetNrifileExportCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_GetNrifileExportCompletedEventArgs(new object[] {
                                mResult, loNriDetails, p_Error, p_Date}, _Exception, false, userState));
                }));
            });
        }

        public void LD_DalvezoInterfaceAsync(string p_Str, string lcDataString, string P_Msg, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_DalvezoInterface(p_Str, lcDataString, ref P_Msg);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_DalvezoInterface(p_Str, lcDataString, ref P_Msg);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_DalvezoInterfaceCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_DalvezoInterfaceCompletedEventArgs(new object[] {
                                mResult, P_Msg}, _Exception, false, userState));
                }));
            });
        }

        public void DeleteLayoutAsync(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.DeleteLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.DeleteLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    DeleteLayoutCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.DeleteLayoutCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void RestoreLayoutAsync(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.RestoreLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.RestoreLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    RestoreLayoutCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.RestoreLayoutCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_GetNorkomMastAsync(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcXmlFileName, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcXmlFileName, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcXmlFileName, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_GetNorkomMastCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_GetNorkomMastCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_NorkomExportAsync(string p_Str, string tcFirmnumber, string lcDataString, string tcUserid, string tcUserpass, string tcFinancialyear, string P_Msg, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_NorkomExport(p_Str, tcFirmnumber, lcDataString, tcUserid, tcUserpass, tcFinancialyear, ref P_Msg);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_NorkomExport(p_Str, tcFirmnumber, lcDataString, tcUserid, tcUserpass, tcFinancialyear, ref P_Msg);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_NorkomExportCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_NorkomExportCompletedEventArgs(new object[] {
                                mResult, P_Msg}, _Exception, false, userState));
                }));
            });
        }

        public void AccruedrealizedAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string tcUserid, string tcUserpass, string lcDataString, string tcDatacriteria, string tcExchangeoperation, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllLDClassLibrary inst = new BLL.bllLDClassLibrary(__service1ClientClient.CurrentUserObj);
                        mResult = inst.Accruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcDatacriteria, tcExchangeoperation);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.Accruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tcFinancialyear, tcDatastring, tcUserid, tcUserpass, lcDataString, tcDatacriteria, tcExchangeoperation, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    AccruedrealizedCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.AccruedrealizedCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_PSGLInterfaceAsync(string p_Str, string tcFinancialyear, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_PSGLInterface(p_Str, tcFinancialyear, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_PSGLInterface(p_Str, tcFinancialyear, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_PSGLInterfaceCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs(new object[] {
                                mResult, p_Error}, _Exception, false, userState));
                }));
            });
        }

        public void LD_PSGLInterface_2Async(string p_Str, string tcFinancialyear, string srvSendEmailDet, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                (string, byte[]) AbstractEmailDetails = (null,null);
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_PSGLInterface_2(p_Str, tcFinancialyear, out AbstractEmailDetails, srvSendEmailDet, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.LD_PSGLInterface_2(out AbstractEmailDetails, p_Str, tcFinancialyear, srvSendEmailDet, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_PSGLInterface_2Completed?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_PSGLInterface_2CompletedEventArgs(new object[] {
                                mResult, AbstractEmailDetails}, _Exception, false, userState));
                }));
            });
        }
    }
}

#pragma warning restore 1591
