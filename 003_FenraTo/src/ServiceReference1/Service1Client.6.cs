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
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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

        public void LD_SetJob_CollAsync(System.Collections.Generic.List<string> tcJobName, System.Collections.Generic.List<string> tcJobUrl, System.Collections.Generic.List<string> tcStartDate, System.Collections.Generic.List<string> tcHour, System.Collections.Generic.List<string> tcMinuts, System.Collections.Generic.List<string> tcUserid, System.Collections.Generic.List<string> tcUserpass, System.Collections.Generic.List<string> tcDatastring, System.Collections.Generic.List<string> Freq, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                System.Collections.Generic.List<string> tboolinsert = default(System.Collections.Generic.List<string>);
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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

        public void LD_SetJobAsync(string tcJobName, string tcJobUrl, string tcStartDate, string tcHour, string tcMinuts, string tcUserid, string tcUserpass, string tcDatastring, string Freq, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(async delegate () {
                System.Exception _Exception = null;
                object[] results = null;
                System.Collections.Generic.List<string> tboolinsert = default(System.Collections.Generic.List<string>);
                try {
                    FenraTo.ServiceReference1.Service1 inst;
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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

        public void LD_PSGLInterface_2Async(string p_Str, string tcFinancialyear, string srvSendEmailDet, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                (string, byte[]) AbstractEmailDetails = (null,null);
                try {
                    if (__service1ClientClient.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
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
