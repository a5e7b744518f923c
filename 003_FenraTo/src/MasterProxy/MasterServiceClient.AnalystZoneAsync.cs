/*
 * Runs master-data reads, searches and saves by posting work to the WPF application dispatcher and
 * reporting each outcome through a matching Completed event. Every method follows the same
 * two-step path: an outer delegate picks the in-process business layer with CurrentUserObj when
 * TwoTier is set, or else a service client from ServiceFactory. It records the result, any out
 * values and any exception. It then posts an inner delegate that raises the event with those
 * values packed into an object array. Both delegates run on the dispatcher's thread, not a worker
 * thread. The Get methods that return role lists write the shared RoleButton and RoleButtonArrey
 * fields.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ServiceModel;
using Model;

namespace FenraTo.MasterProxy {
public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

    /// <summary>
    /// Posts a family-master search for tcMainstring and returns at once; the search starts only
    /// when the dispatcher reaches the queued delegate. The caller gets one clsZipFile, or null,
    /// through getfamilyMasterSearchCompleted. userState is not sent to the search; it only comes
    /// back in the event args.
    /// </summary>
    public void getfamilyMasterSearchAsync(string tcMainstring, object userState = null) {
        // BeginInvoke queues the work instead of running it inline. A caller already on the UI
        // thread therefore sees nothing happen until its own current handler has returned and the
        // dispatcher reaches this item.
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            // Declared in the outer delegate so the inner delegate closes over them. They stay
            // null unless the call sets them.
            Exception _Exception = null;
            // Stays null if either path throws. Handlers must check the exception before using the
            // result.
            Model.clsZipFile mResult = null;
            try {
                // TwoTier picks the route. True builds a business object bound to CurrentUserObj
                // and calls it in-process; false calls the same operation through a service
                // client. Both receive identical arguments and return the same type.
                if (TwoTier) {
                    mResult = new BLL.bllFamilyMaster(CurrentUserObj).getfamilyMasterSearch(tcMainstring);
                } else {
                    // A fresh client is created for each request rather than being shared between
                    // calls.
                    var client = ServiceFactory.CreateMasterClient();
                    mResult = client.getfamilyMasterSearch(tcMainstring);
                }
            } catch (Exception ex) { _Exception = ex; }
            // The event is posted as a second dispatcher item, so it fires after the outer
            // delegate has finished. Handlers therefore see the final values of mResult and
            // _Exception, never a half-filled pair.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                // The event is raised only if a handler is attached when this inner delegate runs.
                // Subscribe before calling, or the completion is silently dropped.
                if (this.getfamilyMasterSearchCompleted != null)
                    this.getfamilyMasterSearchCompleted(this, new FenraTo.MasterProxy.getfamilyMasterSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }); 
        });
    }

    
    /// <summary>
    /// Fetches courier-master data selected by vRecordnumber, AllRecords, vCourierCode and
    /// tcOptionType. It reports the zip result, a record count and the role-button list, in that
    /// order, through GetCourierMasterCompleted.
    /// </summary>
    public void GetCourierMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            // Starts at 0, so a call that throws reports a count of 0 alongside the exception.
            int vCount = 0;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The business layer takes its out parameters last, while the service client
                    // takes them first. When adding or reordering parameters, both calls must be
                    // kept aligned by position. The role list arrives as the array field
                    // RoleButtonArrey.
                    mResult = new BLL.bllCourierMaster(CurrentUserObj).GetCourierMaster(vRecordnumber, AllRecords, vCourierCode, tcOptionType,  out vCount, out RoleButtonArrey);
                    // Each call replaces RoleButton with a new list copied from the array. If
                    // RoleButtonArrey comes back null, the List constructor throws
                    // ArgumentNullException. That exception is caught, so the event then carries
                    // both a result and an exception.
                    RoleButton = new List<string>(RoleButtonArrey);
                } else {
                    var client = ServiceFactory.CreateMasterClient();
                    // On the service path the out parameter writes straight into the RoleButton
                    // field, with no copy from RoleButtonArrey.
                    mResult = client.GetCourierMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
                }
            } catch (Exception ex) { _Exception = ex; }
            // RoleButton is captured here, when the call finished, so another Get call that
            // finishes before this delegate runs does not change the list passed on.
            var vRoleButton = RoleButton;
            // The results array is mResult, vCount, vRoleButton. Any handler reading it depends on
            // this order.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                if (this.GetCourierMasterCompleted != null)
                    this.GetCourierMasterCompleted(this, new FenraTo.MasterProxy.GetCourierMasterCompletedEventArgs(new object[] { mResult, vCount,vRoleButton }, _Exception, false, userState));
            });
        });
    }

    
    /// <summary>
    /// Saves vCourierParam using the operation named by UserAction. It reports the returned string
    /// and a message string through SetCourierMasterCompleted, with the results array holding
    /// mResult then gMessage.
    /// </summary>
    public void SetCourierMasterAsync(Model.getCourierMaster vCourierParam, string UserAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      // Both strings start empty rather than null. A
                                                                      // failed save therefore reports two empty strings
                                                                      // together with the exception.
                                                                      string mResult = string.Empty;
                                                                      string gMessage = string.Empty;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // gMessage is the last argument for the business
                                                                              // layer but the first for the service client.
                                                                              mResult = new BLL.bllCourierMaster(CurrentUserObj).SetCourierMaster(vCourierParam, UserAction, out gMessage);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.SetCourierMaster(out gMessage, vCourierParam, UserAction);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      // Raised after the save attempt whether or not it
                                                                      // succeeded; success or failure is told apart only
                                                                      // by the exception in the event args.
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              if (this.SetCourierMasterCompleted != null)
                                                                                  this.SetCourierMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.SetCourierMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState));
                                                                          });
                                                                  });
    }


    /// <summary>
    /// Passes its six arguments unchanged and in the same order to GetSubfamily, and reports one
    /// clsZipFile through GetSubfamilyCompleted. There is no count and no role list, so RoleButton
    /// is left untouched.
    /// </summary>
    public void GetSubfamilyAsync(int tnAngleselection, string tcMainString, string cOutputFileName,
                                  int NoOfCopies, string tcCompnayName, string cAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The two-tier path for this call goes through the sub-group business object,
                    // with no separate family object.
                    mResult = new BLL.bllSubGroupMaster(CurrentUserObj).GetSubfamily(tnAngleselection,
                        tcMainString, cOutputFileName, NoOfCopies, tcCompnayName, cAction);
                }
                else {
                    var client = ServiceFactory.CreateMasterClient();
                    mResult = client.GetSubfamily(tnAngleselection, tcMainString,
                        cOutputFileName, NoOfCopies, tcCompnayName, cAction);
                }
            } catch (Exception ex) { _Exception = ex; }
            // Only the zip result is packed, so the results array has a single element.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                if (this.GetSubfamilyCompleted != null)
                    this.GetSubfamilyCompleted(this,
                        new FenraTo.MasterProxy.GetSubfamilyCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            });
        });
    }


    /// <summary>
    /// Fetches sub-group master data. It has the same shape as GetCourierMasterAsync, plus
    /// IsLoadCountry, which is passed to both paths in the same relative place. It reports result,
    /// count and role list.
    /// </summary>
    public void GetSubGroupMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string vSubGroupCode, bool IsLoadCountry, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            int vCount = 0;
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // The out parameters vCount and RoleButtonArrey sit last here and first on the
                    // service client, as with the other Get calls.
                    mResult = new BLL.bllSubGroupMaster(CurrentUserObj).GetSubGroupMaster(vRecordnumber, AllRecords, vSubGroupCode, IsLoadCountry, tcOptionType, out vCount, out RoleButtonArrey);
                    // The shared RoleButton field is overwritten. Any other role-returning Get in
                    // this file that runs later replaces it again.
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else {
                    var client = ServiceFactory.CreateMasterClient();
                    mResult = client.GetSubGroupMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vSubGroupCode, IsLoadCountry, tcOptionType);
                }
            } catch (Exception ex) { _Exception = ex; }
            // RoleButton is read when this inner delegate runs, not when the call finished. Take
            // two queued Get calls, A then B. A's outer delegate queues its event behind B's outer
            // delegate, so B overwrites the field first and A's event carries B's list.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                if (this.GetSubGroupMasterCompleted != null)
                    this.GetSubGroupMasterCompleted(this, new FenraTo.MasterProxy.GetSubGroupMasterCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
            });
        });
    }


    /// <summary>
    /// Saves a sub-group record given as a FullFamilyMaster using UserAction. It reports the
    /// returned string and gMessage through SetSubGroupMasterCompleted.
    /// </summary>
    public void SetSubGroupMasterAsync(Model.FullFamilyMaster vSubGroupParam, string UserAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      // Both start empty, so a failed save reports empty
                                                                      // strings with the exception.
                                                                      string mResult = string.Empty;
                                                                      string gMessage = string.Empty;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              mResult = new BLL.bllSubGroupMaster(CurrentUserObj).SetSubGroupMaster(vSubGroupParam, UserAction, out gMessage);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              // The service client takes gMessage first; the
                                                                              // business layer takes it last.
                                                                              mResult = client.SetSubGroupMaster(out gMessage, vSubGroupParam, UserAction);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      // Results are mResult then gMessage, matching the
                                                                      // order used by the other Set methods that return a
                                                                      // message.
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              if (this.SetSubGroupMasterCompleted != null)
                                                                                  this.SetSubGroupMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.SetSubGroupMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState));
                                                                          });
                                                                  });


    }


    /// <summary>
    /// Runs a sub-group search for tcMainstring and reports one clsZipFile, or null on failure,
    /// through getSubGroupMasterSearchCompleted.
    /// </summary>
    public void getSubGroupMasterSearchAsync(string tcMainstring, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // Uses the same business object as the sub-group Get and Set methods.
                    mResult = new BLL.bllSubGroupMaster(CurrentUserObj).getSubGroupMasterSearch(tcMainstring);
                }
                else {
                    var client = ServiceFactory.CreateMasterClient();
                    mResult = client.getSubGroupMasterSearch(tcMainstring);
                }
            } catch (Exception ex) { _Exception = ex; }
            // The results array has a single element: the zip result.
            System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                if (this.getSubGroupMasterSearchCompleted != null)
                    this.getSubGroupMasterSearchCompleted(this, new FenraTo.MasterProxy.getSubGroupMasterSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
            }); 
        });
    }


    /// <summary>
    /// Fetches analyst master data selected by vRecordnumber, AllRecords, vAnalystCode and
    /// tcOptionType. It reports result, count and role list through GetAnalystMasterCompleted.
    /// </summary>
    public void GetAnalystMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      int vCount = 0;
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // The count and role array come back through out
                                                                              // parameters placed last, after the four selection
                                                                              // arguments.
                                                                              mResult = new BLL.bllAnalystMaster(CurrentUserObj).GetAnalystMaster(vRecordnumber, AllRecords, vAnalystCode, tcOptionType, out vCount, out RoleButtonArrey);
                                                                              // RoleButton is replaced here. A null array makes
                                                                              // the List constructor throw, which the catch turns
                                                                              // into the reported exception.
                                                                              RoleButton = new List<string>(RoleButtonArrey);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              // On the service path RoleButton is filled directly
                                                                              // by the out parameter.
                                                                              mResult = client.GetAnalystMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vAnalystCode, tcOptionType);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // RoleButton is read when this delegate runs, so it
                                                                              // can hold the list from a later-finishing Get call.
                                                                              if (this.GetAnalystMasterCompleted != null)
                                                                                  this.GetAnalystMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetAnalystMasterCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Saves vAnalystParam using UserAction and reports the returned string and gMessage, in that
    /// order, through SetAnalystMasterCompleted.
    /// </summary>
    public void SetAnalystMasterAsync(Model.getAnalystMaster vAnalystParam, string UserAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      // Both start empty, so a failed save reports empty
                                                                      // strings with the exception.
                                                                      string mResult = string.Empty;
                                                                      string gMessage = string.Empty;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              mResult = new BLL.bllAnalystMaster(CurrentUserObj).SetAnalystMaster(vAnalystParam, UserAction, out gMessage);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              // The message out parameter comes first on the
                                                                              // service client and last on the business layer.
                                                                              mResult = client.SetAnalystMaster(out gMessage, vAnalystParam, UserAction);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              if (this.SetAnalystMasterCompleted != null)
                                                                                  this.SetAnalystMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.SetAnalystMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Fetches scrip-analyst data with the same arguments as GetAnalystMasterAsync. The request
    /// goes to GetScripAnalystMaster on the same analyst business object, and the method reports
    /// result, count and role list.
    /// </summary>
    public void GetScripAnalystMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string vAnalystCode, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      int vCount = 0;
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // This call also writes RoleButtonArrey and then
                                                                              // RoleButton, sharing both fields with the other
                                                                              // role-returning Get methods.
                                                                              mResult = new BLL.bllAnalystMaster(CurrentUserObj).GetScripAnalystMaster(vRecordnumber, AllRecords, vAnalystCode, tcOptionType, out vCount, out RoleButtonArrey);
                                                                              RoleButton = new List<string>(RoleButtonArrey);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              // The service client takes count and role list
                                                                              // first, then the four selection arguments.
                                                                              mResult = client.GetScripAnalystMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, vAnalystCode, tcOptionType);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // The array is mResult, vCount, RoleButton, with
                                                                              // RoleButton read when this delegate runs.
                                                                              if (this.GetScripAnalystMasterCompleted != null)
                                                                                  this.GetScripAnalystMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetScripAnalystMasterCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Sends nine values describing one scrip-analyst entry to SetScripAnalyst, in the same order
    /// on both paths. It reports only the returned string through SetScripAnalystCompleted.
    /// </summary>
    public void SetScripAnalystAsync(string tcOptionType, string tcAnalystcode, string tcScripcode, string tcCalltype, string tcBuysell, double tnStoploss, double tnTargetprice, System.DateTime tdStarttime, System.DateTime tdEndttime, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      // Starts null, unlike the Set methods that start
                                                                      // empty, so a failed call here reports null rather
                                                                      // than an empty string.
                                                                      string mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // No out message exists for this call, so nothing
                                                                              // besides mResult is collected.
                                                                              mResult = new BLL.bllAnalystMaster(CurrentUserObj).SetScripAnalyst(tcOptionType, tcAnalystcode, tcScripcode, tcCalltype, tcBuysell, tnStoploss, tnTargetprice, tdStarttime, tdEndttime);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.SetScripAnalyst(tcOptionType, tcAnalystcode, tcScripcode, tcCalltype, tcBuysell, tnStoploss, tnTargetprice, tdStarttime, tdEndttime);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // The results array has a single element: the
                                                                              // returned string.
                                                                              if (this.SetScripAnalystCompleted != null)
                                                                                  this.SetScripAnalystCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.SetScripAnalystCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Fetches detail data for tcClientCode, tcSegment and tnFormatNumber. It reports the zip
    /// result and tnNextFormatNo through GetQueryFIICheckGet_DetailsCompleted. tcUserState is a
    /// string sent to the call itself, while the separate userState object goes only to the event.
    /// </summary>
    public void GetQueryFIICheckGet_DetailsAsync(string tcClientCode, string tcSegment, int tnFormatNumber, string tcUserState, object userState = null) { 
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
            // Starts at 0, so a failed call reports 0 as the next format number.
            int tnNextFormatNo = 0; 
            Exception _Exception = null;
            Model.clsZipFile mResult = null;
            try {
                if (TwoTier) {
                    // tnNextFormatNo is the last argument for the business layer and the first for
                    // the service client.
                    mResult = new BLL.bllQueryFIIConfDetails(CurrentUserObj).GetQueryFIICheckGet_Details(tcClientCode, tcSegment, tnFormatNumber, tcUserState, out tnNextFormatNo);
                }
                else {
                    var client = ServiceFactory.CreateMasterClient();
                    mResult = client.GetQueryFIICheckGet_Details(out tnNextFormatNo, tcClientCode, tcSegment, tnFormatNumber, tcUserState);
                }
            }
            catch (Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
                (Action)delegate {
                    // Results are packed as mResult then tnNextFormatNo.
                    if (this.GetQueryFIICheckGet_DetailsCompleted != null)
                        this.GetQueryFIICheckGet_DetailsCompleted(this,
                                                                  new FenraTo.MasterProxy.GetQueryFIICheckGet_DetailsCompletedEventArgs(new object[] { mResult, tnNextFormatNo }, _Exception, false, userState));
                });
        });
    }

    
    /// <summary>
    /// Fetches a paged or searched view chosen by vRecordnumber, AllRecords and SearchRecord plus
    /// the code, segment, format number and option type. It reports result, count and role list
    /// through GetQueryFIIConfMasterViewCompleted.
    /// </summary>
    public void GetQueryFIIConfMasterViewAsync(Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string lcSegment, int lnFormatNumber, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      int vCount = 0;
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // Here the business layer takes out vCount as its
                                                                              // third argument, between AllRecords and
                                                                              // SearchRecord, and the role array last. The service
                                                                              // client takes both out parameters first.
                                                                              mResult = new BLL.bllQueryFIIConfDetails(CurrentUserObj).GetQueryFIIConfMasterView(vRecordnumber, AllRecords, out vCount, SearchRecord, lcOownCode, lcSegment, lnFormatNumber, tcOptionType, out RoleButtonArrey);
                                                                              // RoleButton is overwritten from the array, as in
                                                                              // the other role-returning Get calls.
                                                                              RoleButton = new List<string>(RoleButtonArrey);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.GetQueryFIIConfMasterView(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcOownCode, lcSegment, lnFormatNumber, tcOptionType);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // The array is mResult, vCount, RoleButton, with
                                                                              // RoleButton read when this delegate runs.
                                                                              if (this.GetQueryFIIConfMasterViewCompleted != null)
                                                                                  this.GetQueryFIIConfMasterViewCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetQueryFIIConfMasterViewCompletedEventArgs(new object[] { mResult, vCount, RoleButton }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Sends vQueryFIIConfParam, filePath, fileName and UserAction unchanged to
    /// GetQueryFIIConfMasterUpdate. It reports the returned string, or null on failure, through
    /// GetQueryFIIConfMasterUpdateCompleted.
    /// </summary>
    public void GetQueryFIIConfMasterUpdateAsync(Model.QueryFIIConfDetailsParam vQueryFIIConfParam, string filePath, string fileName, string UserAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate
        {
            // Starts null, so a failed update reports null together with the exception.
            string mResult = null;
            Exception _Exception = null;
            try {
                if (TwoTier) {
                    mResult = new BLL.bllQueryFIIConfDetails(CurrentUserObj).GetQueryFIIConfMasterUpdate(vQueryFIIConfParam, filePath, fileName, UserAction);
                }
                else {
                    var client = ServiceFactory.CreateMasterClient();
                    // Argument order is the same on both paths; no out parameters are involved.
                    mResult = client.GetQueryFIIConfMasterUpdate(vQueryFIIConfParam, filePath, fileName, UserAction);
                }
            }
            catch (Exception ex) {
                _Exception = ex;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
                (Action)delegate {
                    if (this.GetQueryFIIConfMasterUpdateCompleted != null)
                        this.GetQueryFIIConfMasterUpdateCompleted(this,
                                                                  new FenraTo.MasterProxy.GetQueryFIIConfMasterUpdateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                });
        });
    }

    
    /// <summary>
    /// Searches with lcSearchstring and lcSubString and reports one clsZipFile, or null, through
    /// SearchQueryFIIConfMasterCompleted.
    /// </summary>
    public void SearchQueryFIIConfMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // Both strings go to the search in the same order on
                                                                              // either path.
                                                                              mResult = new BLL.bllQueryFIIConfDetails(CurrentUserObj).SearchQueryFIIConfMaster(lcSearchstring, lcSubString);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.SearchQueryFIIConfMaster(lcSearchstring, lcSubString);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // The results array has a single element: the zip
                                                                              // result.
                                                                              if (this.SearchQueryFIIConfMasterCompleted != null)
                                                                                  this.SearchQueryFIIConfMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.SearchQueryFIIConfMasterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                                                                          });
                                                                  });
        
    }

    
    /// <summary>
    /// Sends vZonalParam and UserAction to GetZoneDetails and reports the returned string through
    /// GetZoneDetailsCompleted. It is shaped like a Set call but returns no message.
    /// </summary>
    public void GetZoneDetailsAsync(Model.ZonalParam vZonalParam, string UserAction, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      Exception _Exception = null;
                                                                      // Starts null, so failure reports null with the
                                                                      // exception.
                                                                      string mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              mResult = new BLL.bllZonalMaster(CurrentUserObj).GetZoneDetails(vZonalParam, UserAction);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.GetZoneDetails(vZonalParam, UserAction);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // Only mResult is packed into the results array.
                                                                              if (this.GetZoneDetailsCompleted != null)
                                                                                  this.GetZoneDetailsCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetZoneDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Fetches zonal data selected by vRecordnumber, AllRecords and tcOptionType. It reports the
    /// result and a count through GetZonalCompleted. No role list is returned, so RoleButton and
    /// RoleButtonArrey are left as the last role-returning call set them.
    /// </summary>
    public void GetZonalAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      // Starts at 0, so a failed call reports a count of
                                                                      // 0.
                                                                      int vCount = 0;
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // The business layer takes out vCount last; the
                                                                              // service client takes it first.
                                                                              mResult = new BLL.bllZonalMaster(CurrentUserObj).GetZonal(vRecordnumber, AllRecords, tcOptionType, out vCount);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.GetZonal(out vCount, vRecordnumber, AllRecords, tcOptionType);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // Results are mResult then vCount, with no third
                                                                              // element.
                                                                              if (this.GetZonalCompleted != null)
                                                                                  this.GetZonalCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetZonalCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState));
                                                                          });
                                                                  });
    }

    
    /// <summary>
    /// Fetches introducer data using the same four selection arguments, the third of them named
    /// vCourierCode. It reports result and count through GetIntroducerMasterCompleted, without
    /// touching the shared role fields.
    /// </summary>
    public void GetIntroducerMasterAsync(Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null) {
        System.Windows.Application.Current.Dispatcher.BeginInvoke((Action)delegate {
                                                                      // Starts at 0, so a failed call reports a count of
                                                                      // 0.
                                                                      int vCount = 0;
                                                                      Exception _Exception = null;
                                                                      Model.clsZipFile mResult = null;
                                                                      try {
                                                                          if (TwoTier) {
                                                                              // The count is the business layer's last argument
                                                                              // and the service client's first.
                                                                              mResult = new BLL.bllIntroducerMaster(CurrentUserObj).GetIntroducerMaster(vRecordnumber, AllRecords, vCourierCode, tcOptionType, out vCount);
                                                                          }
                                                                          else {
                                                                              var client = ServiceFactory.CreateMasterClient();
                                                                              mResult = client.GetIntroducerMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
                                                                          }
                                                                      }
                                                                      catch (Exception ex) {
                                                                          _Exception = ex;
                                                                      }
                                                                      System.Windows.Application.Current.Dispatcher.BeginInvoke(
                                                                          (Action)delegate {
                                                                              // Results are mResult then vCount, matching
                                                                              // GetZonalAsync's layout.
                                                                              if (this.GetIntroducerMasterCompleted != null)
                                                                                  this.GetIntroducerMasterCompleted(this,
                                                                                                                 new FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState));
                                                                          });
                                                                  });
    }
}
}
