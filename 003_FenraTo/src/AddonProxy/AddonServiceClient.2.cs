using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ComponentModel;
using System.ServiceModel;
using System.Threading;
using Model;

namespace FenraTo.AddonProxy
{
    public partial class AddonServiceClient : ClientBase<AddonService>, AddonService
    {
        /// <summary>
        /// Each method in this client forwards to base.Channel. The channel belongs to ClientBase
        /// and is created on first use, so the first call also opens the connection. Communication
        /// and fault exceptions reach the caller unchanged.
        /// </summary>
        public clsZipFile SaveMarketRate(List<NBFCValData> lstMisMarketRateData)
        {
            // The list is sent to the service as given. Behaviour for a null or empty list is
            // decided by the service.
            return base.Channel.SaveMarketRate(lstMisMarketRateData);
        }

        public clsZipFile GetCALTATRAContractSpecification(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcScripmasterfile)
        {
            return base.Channel.GetCALTATRAContractSpecification(tcExchangecode, tcBooktypecode, tnSettlement, tcScripmasterfile);
        }

        public clsZipFile GetSolvazaScrip(DateTime tdFromDate, DateTime tdToDate, string OptionName)
        {
            return base.Channel.GetSolvazaScrip(tdFromDate, tdToDate, OptionName);
        }

        public clsZipFile AuditNotionalMFSc(DateTime tdFromDate, DateTime tdToDate)
        {
            return base.Channel.AuditNotionalMFSc(tdFromDate, tdToDate);
        }

        public clsZipFile GetBranchDetails()
        {
            return base.Channel.GetBranchDetails();
        }

        /// <summary>
        /// tcOutputfile is assigned by the channel call. It holds a value only after the call
        /// returns normally.
        /// </summary>
        public clsZipFile SebiMtfOffsetdrcr(out clsZipFile tcOutputfile, OffDeCrExeParm vGetOffDeCrExeParm)
        {
            return base.Channel.SebiMtfOffsetdrcr(out tcOutputfile, vGetOffDeCrExeParm);
        }

        /// <summary>
        /// vCount and RoleButton are out values filled by the service. A null vRecordnumber is
        /// passed through as null, and AllRecords is sent as given.
        /// </summary>
        public clsZipFile getHRTEntryDetails(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords)
        {
            return base.Channel.getHRTEntryDetails(out vCount, out RoleButton, vRecordnumber, AllRecords);
        }

        public string UpdateHRTEntryDetails(GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction)
        {
            return base.Channel.UpdateHRTEntryDetails(vGlobalOffsetMaster, useraction);
        }

        public string InsertAutoDetails(List<ModelValtetoScheduler> lstDetails)
        {
            return base.Channel.InsertAutoDetails(lstDetails);
        }

        public clsZipFile GetHirerchyDetails()
        {
            return base.Channel.GetHirerchyDetails();
        }

        public string AddHirerchyMaster(ModHirerchyMaster param)
        {
            return base.Channel.AddHirerchyMaster(param);
        }

        /// <summary>
        /// Same paging shape as getHRTEntryDetails, with an extra OptionType sent to the service.
        /// </summary>
        public clsZipFile GetHierarchy_Data(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords, string OptionType)
        {
            return base.Channel.GetHierarchy_Data(out vCount, out RoleButton, vRecordnumber, AllRecords, OptionType);
        }

        public clsZipFile HierarchyExcelDet(string tcSearchKey, string tcsubstring)
        {
            return base.Channel.HierarchyExcelDet(tcSearchKey, tcsubstring);
        }

        public string SaveData(ModFEPreferenceDetails mTempSetting, string UserAction)
        {
            return base.Channel.SaveData(mTempSetting, UserAction);
        }

        public clsZipFile GetFrontendTempData()
        {
            return base.Channel.GetFrontendTempData();
        }

        /// <summary>
        /// RoleButton is assigned from the service reply on a normal return.
        /// </summary>
        public clsZipFile getMasterData(out List<string> RoleButton)
        {
            return base.Channel.getMasterData(out RoleButton);
        }

        public clsZipFile ExportSpanPayinChrg(DateTime tdStartdate, DateTime tdEnddate, int tnClearbalance)
        {
            return base.Channel.ExportSpanPayinChrg(tdStartdate, tdEnddate, tnClearbalance);
        }

        public clsZipFile getKycDoc(string ClientCode, string FileType)
        {
            return base.Channel.getKycDoc(ClientCode, FileType);
        }

        /// <summary>
        /// The file name is the return value, while tcFileFormat arrives separately through the out
        /// parameter. Both are set only when the call completes.
        /// </summary>
        public string getExchfilename(string tcExchange, DateTime tdTransactiondate, string tcFileType, string tcBooktypecode, string tcBankcode, string tcBankfileformat, int tnSettlement, out string tcFileFormat)
        {
            return base.Channel.getExchfilename(tcExchange, tdTransactiondate, tcFileType, tcBooktypecode, tcBankcode, tcBankfileformat, tnSettlement, out tcFileFormat);
        }

        public clsZipFile getCanclibank(string tcOpt, int tnEntireClient, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, string FileExt)
        {
            return base.Channel.getCanclibank(tcOpt, tnEntireClient, tcStartclientcode, tcEndclientcode, tcClientfilter, FileExt);
        }

        public clsZipFile getcanaraexport(string tcfilename)
        {
            return base.Channel.getcanaraexport(tcfilename);
        }

        /// <summary>
        /// Returns raw bytes rather than the zip wrapper used by most other calls here.
        /// </summary>
        public byte[] getSampleFiles(string cFileType, string cInternalFileFormat)
        {
            return base.Channel.getSampleFiles(cFileType, cInternalFileFormat);
        }

        /// <summary>
        /// The verification code comes back through vVerificationCode in addition to the returned
        /// string. It is set only when the call returns normally.
        /// </summary>
        public string SendForgetPassword(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom, out string vVerificationCode)
        {
            return base.Channel.SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
        }

        /// <summary>
        /// The password and verification code are sent as given; any validation happens on the
        /// service side.
        /// </summary>
        public string SetUserPassword(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode)
        {
            return base.Channel.SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
        }

        /// <summary>
        /// Two out values, lcFilename and tcdealerfile, are returned alongside the main result.
        /// They are assigned only on a normal return.
        /// </summary>
        public clsZipFile getdealerrank(dealerranking vparam, out string lcFilename, out clsZipFile tcdealerfile)
        {
            return base.Channel.getdealerrank(vparam, out lcFilename, out tcdealerfile);
        }

        /// <summary>
        /// Returns raw bytes rather than the zip wrapper.
        /// </summary>
        public byte[] GetFormDefaultParam(string cOptionName, int nReportCode)
        {
            return base.Channel.GetFormDefaultParam(cOptionName, nReportCode);
        }

        public string SaveDefSetting(LayoutSC mParam)
        {
            return base.Channel.SaveDefSetting(mParam);
        }

        /// <summary>
        /// The reply is a string dictionary passed straight back from the service. Its keys are
        /// defined by the service.
        /// </summary>
        public Dictionary<string, string> SendOTP(string cUserID, string cFirmNumber, OtpMedium cOtpMedium)
        {
            return base.Channel.SendOTP(cUserID, cFirmNumber, cOtpMedium);
        }

        public List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole)
        {
            return base.Channel.GetRolesDetails(AddRole, EditRole, DeleteRole);
        }

        /// <summary>
        /// Subscription for this event is lock-free. The accessor reads the backing field, builds a
        /// new combined delegate and swaps it in only if the field still holds the value it read.
        /// Delegates are immutable, so a handler list is never edited in place.
        /// </summary>
        public event EventHandler<GetNewVersionNoCompletedEventArgs> GetNewVersionNoCompleted
        {
            add
            {
                // Holds the value this pass expects to find in the field. CompareExchange compares
                // against it, and the loop tests it to decide whether to retry.
                EventHandler<GetNewVersionNoCompletedEventArgs> handler2;
                EventHandler<GetNewVersionNoCompletedEventArgs> getNewVersionNoCompleted = this.aayu;
                do
                {
                    // Each retry starts from the value CompareExchange last returned, so a handler
                    // added or removed by another thread is kept rather than overwritten.
                    handler2 = getNewVersionNoCompleted;
                    // Delegate.Combine with a null field returns the new handler alone. With a
                    // null value it returns the field unchanged. Adding the same handler twice
                    // puts it in the list twice, and it is then invoked twice.
                    EventHandler<GetNewVersionNoCompletedEventArgs> handler3 = (EventHandler<GetNewVersionNoCompletedEventArgs>) Delegate.Combine(handler2, value);
                    // CompareExchange writes the combined delegate only if the field still equals
                    // the value read. It always returns what the field held before the call, so a
                    // mismatch means another thread won the race and the loop runs again.
                    getNewVersionNoCompleted = Interlocked.CompareExchange<EventHandler<GetNewVersionNoCompletedEventArgs>>(ref this.aayu, handler3, handler2);
                }
                while (getNewVersionNoCompleted != handler2);
            }
            // Removal follows the same compare-and-swap pattern as add, so concurrent add and
            // remove calls cannot lose each other's changes.
            remove
            {
                EventHandler<GetNewVersionNoCompletedEventArgs> handler2;
                EventHandler<GetNewVersionNoCompletedEventArgs> getNewVersionNoCompleted = this.aayu;
                do
                {
                    handler2 = getNewVersionNoCompleted;
                    // Delegate.Remove takes out only the last occurrence of the handler. Removing
                    // a handler that was never added returns the list unchanged, and removing the
                    // only handler leaves the field null.
                    EventHandler<GetNewVersionNoCompletedEventArgs> handler3 = (EventHandler<GetNewVersionNoCompletedEventArgs>) Delegate.Remove(handler2, value);
                    // If another thread changed the field after it was read, the swap is skipped
                    // and the loop retries from the returned value.
                    getNewVersionNoCompleted = Interlocked.CompareExchange<EventHandler<GetNewVersionNoCompletedEventArgs>>(ref this.aayu, handler3, handler2);
                }
                while (getNewVersionNoCompleted != handler2);
            }
        }

        /// <summary>
        /// Uses the same lock-free add and remove loop as GetNewVersionNoCompleted, over its own
        /// backing field. Concurrent subscribers never block, and a lost race retries until the
        /// swap succeeds.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> LogoutCompleted
        {
            add
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> logoutCompleted = this.aayv;
                do
                {
                    handler2 = logoutCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Combine(handler2, value);
                    logoutCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aayv, handler3, handler2);
                }
                while (logoutCompleted != handler2);
            }
            remove
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> logoutCompleted = this.aayv;
                do
                {
                    handler2 = logoutCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Remove(handler2, value);
                    logoutCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aayv, handler3, handler2);
                }
                while (logoutCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field. A
        /// duplicate add is invoked twice, and each remove drops one copy.
        /// </summary>
        public event EventHandler<CheckConnCompletedEventArgs> CheckConnCompleted
        {
            add
            {
                EventHandler<CheckConnCompletedEventArgs> handler2;
                EventHandler<CheckConnCompletedEventArgs> checkConnCompleted = this.aayw;
                do
                {
                    handler2 = checkConnCompleted;
                    EventHandler<CheckConnCompletedEventArgs> handler3 = (EventHandler<CheckConnCompletedEventArgs>) Delegate.Combine(handler2, value);
                    checkConnCompleted = Interlocked.CompareExchange<EventHandler<CheckConnCompletedEventArgs>>(ref this.aayw, handler3, handler2);
                }
                while (checkConnCompleted != handler2);
            }
            remove
            {
                EventHandler<CheckConnCompletedEventArgs> handler2;
                EventHandler<CheckConnCompletedEventArgs> checkConnCompleted = this.aayw;
                do
                {
                    handler2 = checkConnCompleted;
                    EventHandler<CheckConnCompletedEventArgs> handler3 = (EventHandler<CheckConnCompletedEventArgs>) Delegate.Remove(handler2, value);
                    checkConnCompleted = Interlocked.CompareExchange<EventHandler<CheckConnCompletedEventArgs>>(ref this.aayw, handler3, handler2);
                }
                while (checkConnCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop. Removing a handler that is not subscribed leaves the
        /// field unchanged.
        /// </summary>
        public event EventHandler<DownloadPdfZipCompletedEventArgs> DownloadPdfZipCompleted
        {
            add
            {
                EventHandler<DownloadPdfZipCompletedEventArgs> handler2;
                EventHandler<DownloadPdfZipCompletedEventArgs> downloadPdfZipCompleted = this.aayx;
                do
                {
                    handler2 = downloadPdfZipCompleted;
                    EventHandler<DownloadPdfZipCompletedEventArgs> handler3 = (EventHandler<DownloadPdfZipCompletedEventArgs>) Delegate.Combine(handler2, value);
                    downloadPdfZipCompleted = Interlocked.CompareExchange<EventHandler<DownloadPdfZipCompletedEventArgs>>(ref this.aayx, handler3, handler2);
                }
                while (downloadPdfZipCompleted != handler2);
            }
            remove
            {
                EventHandler<DownloadPdfZipCompletedEventArgs> handler2;
                EventHandler<DownloadPdfZipCompletedEventArgs> downloadPdfZipCompleted = this.aayx;
                do
                {
                    handler2 = downloadPdfZipCompleted;
                    EventHandler<DownloadPdfZipCompletedEventArgs> handler3 = (EventHandler<DownloadPdfZipCompletedEventArgs>) Delegate.Remove(handler2, value);
                    downloadPdfZipCompleted = Interlocked.CompareExchange<EventHandler<DownloadPdfZipCompletedEventArgs>>(ref this.aayx, handler3, handler2);
                }
                while (downloadPdfZipCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<WELTEZASingleSignCompletedEventArgs> WELTEZASingleSignCompleted
        {
            add
            {
                EventHandler<WELTEZASingleSignCompletedEventArgs> handler2;
                EventHandler<WELTEZASingleSignCompletedEventArgs> welteZaSingleSignCompleted = this.aayy;
                do
                {
                    handler2 = welteZaSingleSignCompleted;
                    EventHandler<WELTEZASingleSignCompletedEventArgs> handler3 = (EventHandler<WELTEZASingleSignCompletedEventArgs>) Delegate.Combine(handler2, value);
                    welteZaSingleSignCompleted = Interlocked.CompareExchange<EventHandler<WELTEZASingleSignCompletedEventArgs>>(ref this.aayy, handler3, handler2);
                }
                while (welteZaSingleSignCompleted != handler2);
            }
            remove
            {
                EventHandler<WELTEZASingleSignCompletedEventArgs> handler2;
                EventHandler<WELTEZASingleSignCompletedEventArgs> welteZaSingleSignCompleted = this.aayy;
                do
                {
                    handler2 = welteZaSingleSignCompleted;
                    EventHandler<WELTEZASingleSignCompletedEventArgs> handler3 = (EventHandler<WELTEZASingleSignCompletedEventArgs>) Delegate.Remove(handler2, value);
                    welteZaSingleSignCompleted = Interlocked.CompareExchange<EventHandler<WELTEZASingleSignCompletedEventArgs>>(ref this.aayy, handler3, handler2);
                }
                while (welteZaSingleSignCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop. This event and OptionHistoryBaseCompleted share an
        /// argument type but use separate backing fields, so their handlers never mix.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> OptionHistoryCompleted
        {
            add
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> optionHistoryCompleted = this.aayz;
                do
                {
                    handler2 = optionHistoryCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Combine(handler2, value);
                    optionHistoryCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aayz, handler3, handler2);
                }
                while (optionHistoryCompleted != handler2);
            }
            remove
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> optionHistoryCompleted = this.aayz;
                do
                {
                    handler2 = optionHistoryCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Remove(handler2, value);
                    optionHistoryCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aayz, handler3, handler2);
                }
                while (optionHistoryCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop, over a field separate from OptionHistoryCompleted's.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> OptionHistoryBaseCompleted
        {
            add
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> optionHistoryBaseCompleted = this.aaza;
                do
                {
                    handler2 = optionHistoryBaseCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Combine(handler2, value);
                    optionHistoryBaseCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aaza, handler3, handler2);
                }
                while (optionHistoryBaseCompleted != handler2);
            }
            remove
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> optionHistoryBaseCompleted = this.aaza;
                do
                {
                    handler2 = optionHistoryBaseCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Remove(handler2, value);
                    optionHistoryBaseCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aaza, handler3, handler2);
                }
                while (optionHistoryBaseCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompleted
        {
            add
            {
                EventHandler<FiletoClszipCompletedEventArgs> handler2;
                EventHandler<FiletoClszipCompletedEventArgs> filetoClszipCompleted = this.aazb;
                do
                {
                    handler2 = filetoClszipCompleted;
                    EventHandler<FiletoClszipCompletedEventArgs> handler3 = (EventHandler<FiletoClszipCompletedEventArgs>) Delegate.Combine(handler2, value);
                    filetoClszipCompleted = Interlocked.CompareExchange<EventHandler<FiletoClszipCompletedEventArgs>>(ref this.aazb, handler3, handler2);
                }
                while (filetoClszipCompleted != handler2);
            }
            remove
            {
                EventHandler<FiletoClszipCompletedEventArgs> handler2;
                EventHandler<FiletoClszipCompletedEventArgs> filetoClszipCompleted = this.aazb;
                do
                {
                    handler2 = filetoClszipCompleted;
                    EventHandler<FiletoClszipCompletedEventArgs> handler3 = (EventHandler<FiletoClszipCompletedEventArgs>) Delegate.Remove(handler2, value);
                    filetoClszipCompleted = Interlocked.CompareExchange<EventHandler<FiletoClszipCompletedEventArgs>>(ref this.aazb, handler3, handler2);
                }
                while (filetoClszipCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop. Removing the last handler leaves the field null.
        /// </summary>
        public event EventHandler<LD_PayrequestCompletedEventArgs> LD_PayrequestCompleted
        {
            add
            {
                EventHandler<LD_PayrequestCompletedEventArgs> handler2;
                EventHandler<LD_PayrequestCompletedEventArgs> lD_PayrequestCompleted = this.aazc;
                do
                {
                    handler2 = lD_PayrequestCompleted;
                    EventHandler<LD_PayrequestCompletedEventArgs> handler3 = (EventHandler<LD_PayrequestCompletedEventArgs>) Delegate.Combine(handler2, value);
                    lD_PayrequestCompleted = Interlocked.CompareExchange<EventHandler<LD_PayrequestCompletedEventArgs>>(ref this.aazc, handler3, handler2);
                }
                while (lD_PayrequestCompleted != handler2);
            }
            remove
            {
                EventHandler<LD_PayrequestCompletedEventArgs> handler2;
                EventHandler<LD_PayrequestCompletedEventArgs> lD_PayrequestCompleted = this.aazc;
                do
                {
                    handler2 = lD_PayrequestCompleted;
                    EventHandler<LD_PayrequestCompletedEventArgs> handler3 = (EventHandler<LD_PayrequestCompletedEventArgs>) Delegate.Remove(handler2, value);
                    lD_PayrequestCompleted = Interlocked.CompareExchange<EventHandler<LD_PayrequestCompletedEventArgs>>(ref this.aazc, handler3, handler2);
                }
                while (lD_PayrequestCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<LD_Payrequest_LoadedCompletedEventArgs> LD_Payrequest_LoadedCompleted
        {
            add
            {
                EventHandler<LD_Payrequest_LoadedCompletedEventArgs> handler2;
                EventHandler<LD_Payrequest_LoadedCompletedEventArgs> lD_Payrequest_LoadedCompleted = this.aazd;
                do
                {
                    handler2 = lD_Payrequest_LoadedCompleted;
                    EventHandler<LD_Payrequest_LoadedCompletedEventArgs> handler3 = (EventHandler<LD_Payrequest_LoadedCompletedEventArgs>) Delegate.Combine(handler2, value);
                    lD_Payrequest_LoadedCompleted = Interlocked.CompareExchange<EventHandler<LD_Payrequest_LoadedCompletedEventArgs>>(ref this.aazd, handler3, handler2);
                }
                while (lD_Payrequest_LoadedCompleted != handler2);
            }
            remove
            {
                EventHandler<LD_Payrequest_LoadedCompletedEventArgs> handler2;
                EventHandler<LD_Payrequest_LoadedCompletedEventArgs> lD_Payrequest_LoadedCompleted = this.aazd;
                do
                {
                    handler2 = lD_Payrequest_LoadedCompleted;
                    EventHandler<LD_Payrequest_LoadedCompletedEventArgs> handler3 = (EventHandler<LD_Payrequest_LoadedCompletedEventArgs>) Delegate.Remove(handler2, value);
                    lD_Payrequest_LoadedCompleted = Interlocked.CompareExchange<EventHandler<LD_Payrequest_LoadedCompletedEventArgs>>(ref this.aazd, handler3, handler2);
                }
                while (lD_Payrequest_LoadedCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> LD_MELVATOR_Payrequest_LoadedCompleted
        {
            add
            {
                EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> handler2;
                EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> lD_MELVATOR_Payrequest_LoadedCompleted = this.aaze;
                do
                {
                    handler2 = lD_MELVATOR_Payrequest_LoadedCompleted;
                    EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> handler3 = (EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>) Delegate.Combine(handler2, value);
                    lD_MELVATOR_Payrequest_LoadedCompleted = Interlocked.CompareExchange<EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>>(ref this.aaze, handler3, handler2);
                }
                while (lD_MELVATOR_Payrequest_LoadedCompleted != handler2);
            }
            remove
            {
                EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> handler2;
                EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> lD_MELVATOR_Payrequest_LoadedCompleted = this.aaze;
                do
                {
                    handler2 = lD_MELVATOR_Payrequest_LoadedCompleted;
                    EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> handler3 = (EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>) Delegate.Remove(handler2, value);
                    lD_MELVATOR_Payrequest_LoadedCompleted = Interlocked.CompareExchange<EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>>(ref this.aaze, handler3, handler2);
                }
                while (lD_MELVATOR_Payrequest_LoadedCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop. This event and DuplClientChqNoCompleted share an
        /// argument type but use separate fields.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> DuplicateChequeNoCompleted
        {
            add
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> duplicateChequeNoCompleted = this.aazf;
                do
                {
                    handler2 = duplicateChequeNoCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Combine(handler2, value);
                    duplicateChequeNoCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aazf, handler3, handler2);
                }
                while (duplicateChequeNoCompleted != handler2);
            }
            remove
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> duplicateChequeNoCompleted = this.aazf;
                do
                {
                    handler2 = duplicateChequeNoCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Remove(handler2, value);
                    duplicateChequeNoCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aazf, handler3, handler2);
                }
                while (duplicateChequeNoCompleted != handler2);
            }
        }

        /// <summary>
        /// Same lock-free subscription loop, over a field separate from
        /// DuplicateChequeNoCompleted's.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> DuplClientChqNoCompleted
        {
            add
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> duplClientChqNoCompleted = this.aazg;
                do
                {
                    handler2 = duplClientChqNoCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Combine(handler2, value);
                    duplClientChqNoCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aazg, handler3, handler2);
                }
                while (duplClientChqNoCompleted != handler2);
            }
            remove
            {
                EventHandler<AsyncCompletedEventArgs> handler2;
                EventHandler<AsyncCompletedEventArgs> duplClientChqNoCompleted = this.aazg;
                do
                {
                    handler2 = duplClientChqNoCompleted;
                    EventHandler<AsyncCompletedEventArgs> handler3 = (EventHandler<AsyncCompletedEventArgs>) Delegate.Remove(handler2, value);
                    duplClientChqNoCompleted = Interlocked.CompareExchange<EventHandler<AsyncCompletedEventArgs>>(ref this.aazg, handler3, handler2);
                }
                while (duplClientChqNoCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<GetFirmDetailsCompletedEventArgs> GetFirmDetailsCompleted
        {
            add
            {
                EventHandler<GetFirmDetailsCompletedEventArgs> handler2;
                EventHandler<GetFirmDetailsCompletedEventArgs> getFirmDetailsCompleted = this.aazh;
                do
                {
                    handler2 = getFirmDetailsCompleted;
                    EventHandler<GetFirmDetailsCompletedEventArgs> handler3 = (EventHandler<GetFirmDetailsCompletedEventArgs>) Delegate.Combine(handler2, value);
                    getFirmDetailsCompleted = Interlocked.CompareExchange<EventHandler<GetFirmDetailsCompletedEventArgs>>(ref this.aazh, handler3, handler2);
                }
                while (getFirmDetailsCompleted != handler2);
            }
            remove
            {
                EventHandler<GetFirmDetailsCompletedEventArgs> handler2;
                EventHandler<GetFirmDetailsCompletedEventArgs> getFirmDetailsCompleted = this.aazh;
                do
                {
                    handler2 = getFirmDetailsCompleted;
                    EventHandler<GetFirmDetailsCompletedEventArgs> handler3 = (EventHandler<GetFirmDetailsCompletedEventArgs>) Delegate.Remove(handler2, value);
                    getFirmDetailsCompleted = Interlocked.CompareExchange<EventHandler<GetFirmDetailsCompletedEventArgs>>(ref this.aazh, handler3, handler2);
                }
                while (getFirmDetailsCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompleted
        {
            add
            {
                EventHandler<DownloadFileCompletedEventArgs> handler2;
                EventHandler<DownloadFileCompletedEventArgs> downloadFileCompleted = this.aazi;
                do
                {
                    handler2 = downloadFileCompleted;
                    EventHandler<DownloadFileCompletedEventArgs> handler3 = (EventHandler<DownloadFileCompletedEventArgs>) Delegate.Combine(handler2, value);
                    downloadFileCompleted = Interlocked.CompareExchange<EventHandler<DownloadFileCompletedEventArgs>>(ref this.aazi, handler3, handler2);
                }
                while (downloadFileCompleted != handler2);
            }
            remove
            {
                EventHandler<DownloadFileCompletedEventArgs> handler2;
                EventHandler<DownloadFileCompletedEventArgs> downloadFileCompleted = this.aazi;
                do
                {
                    handler2 = downloadFileCompleted;
                    EventHandler<DownloadFileCompletedEventArgs> handler3 = (EventHandler<DownloadFileCompletedEventArgs>) Delegate.Remove(handler2, value);
                    downloadFileCompleted = Interlocked.CompareExchange<EventHandler<DownloadFileCompletedEventArgs>>(ref this.aazi, handler3, handler2);
                }
                while (downloadFileCompleted != handler2);
            }
        }

        /// <summary>
        /// Same compare-and-swap subscription pattern, over this event's own backing field.
        /// </summary>
        public event EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> GetCTCLTemplateMasterRecordsCompleted
        {
            add
            {
                EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> handler2;
                EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> getCTCLTemplateMasterRecordsCompleted = this.aazj;
                do
                {
                    handler2 = getCTCLTemplateMasterRecordsCompleted;
                    EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> handler3 = (EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs>) Delegate.Combine(handler2, value);
                    getCTCLTemplateMasterRecordsCompleted = Interlocked.CompareExchange<EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs>>(ref this.aazj, handler3, handler2);
                }
                while (getCTCLTemplateMasterRecordsCompleted != handler2);
            }
            remove
            {
                EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> handler2;
                EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> getCTCLTemplateMasterRecordsCompleted = this.aazj;
                do
                {
                    handler2 = getCTCLTemplateMasterRecordsCompleted;
                    EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> handler3 = (EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs>) Delegate.Remove(handler2, value);
                    getCTCLTemplateMasterRecordsCompleted = Interlocked.CompareExchange<EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs>>(ref this.aazj, handler3, handler2);
                }
                while (getCTCLTemplateMasterRecordsCompleted != handler2);
            }
        }

        /// <summary>
        /// Arguments pass positionally to the service contract. The order here, including toGridVal
        /// sitting second to last before tnIgnoreSebimtf, must match the contract exactly. Swapping
        /// two int flags would still compile but would send each value to the wrong setting.
        /// </summary>
        public clsZipFile Manualposition(string tcDatacriteria, string tcFirmfilter, DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor,
                int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut,
                int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider,
                int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock,
                int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode,string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, out clsZipFile toGridVal, int tnIgnoreSebimtf)
        {
            // The main result comes back as the return value, and the second file comes back
            // through toGridVal. Both are set only if the call returns; a fault raised by the
            // channel propagates to the caller.
            return base.Channel.Manualposition(tcDatacriteria, tcFirmfilter, tdPoadate, tcFirstexfile, tcSecondexfile, tcExportdatafor,
                 tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnDeducttodayqty, tnStocklogic, tnCfshaircut,
                 tnIpaddress, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnNriclearstocks, tnIgnorePoabenefitflag, tnIgnoreprovider, tnPersonalhaircut,
                 tnIncludemarginstock, tnIgnoreSebimtfmarginstock,
                 tnClearstocksfornonpoa, tnAboveage, tcExchangecode, tcBooktypecode, tcExchangeoperation, tnDealermaster, tnDealerfrontcode, tnIgnoreofferforbuy, out toGridVal, tnIgnoreSebimtf);
        }
    }
}
