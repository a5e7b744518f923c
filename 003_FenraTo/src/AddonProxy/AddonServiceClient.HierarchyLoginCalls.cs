/*
 * Forwards calls from a client to a remote service and hands back its answers unchanged. Each
 * method passes its arguments in the same order to the matching operation on base.Channel, the
 * channel that ClientBase<AddonService> builds, and returns the reply as it comes. Out parameters
 * are filled from the same reply, so the caller receives several results from one round trip. No
 * method checks, transforms or caches anything, and faults raised by the channel or the service
 * reach the caller directly. The events only declare notification points for completed calls and
 * share no state with the methods.
 */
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
        /// The list goes to the service as given. A null or empty list is not handled here, so its
        /// outcome depends wholly on the service.
        /// </summary>
        public clsZipFile SaveMarketRate(List<NBFCValData> lstMisMarketRateData)
        {
            // Reading base.Channel returns the channel that ClientBase keeps for this client, so
            // every method in this class shares it and a faulted channel affects all of them.
            return base.Channel.SaveMarketRate(lstMisMarketRateData);
        }

        /// <summary>
        /// Four arguments travel in declaration order. Three of them are strings, so swapping two
        /// of them still compiles and only shows up in the service's answer.
        /// </summary>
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
        /// The return value and tcOutputfile are both clsZipFile, so one call brings back two
        /// separate payloads that the caller must keep apart.
        /// </summary>
        public clsZipFile SebiMtfOffsetdrcr(out clsZipFile tcOutputfile, OffDeCrExeParm vGetOffDeCrExeParm)
        {
            return base.Channel.SebiMtfOffsetdrcr(out tcOutputfile, vGetOffDeCrExeParm);
        }

        /// <summary>
        /// vCount and RoleButton are set only when the service replies. If the call throws, C#
        /// definite assignment stops the caller from reading them.
        /// </summary>
        public clsZipFile getHRTEntryDetails(out int vCount, out List<string> RoleButton, int? vRecordnumber, bool AllRecords)
        {
            // The nullable vRecordnumber is passed on as is, and a null value reaches the service
            // unchanged.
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
        /// This is the same out pattern as getHRTEntryDetails, with OptionType added as the last
        /// argument.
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
        /// The method returns a string and also sets tcFileFormat, so the caller gets two values
        /// from one call. tcFileFormat is unassigned if the call fails.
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
        /// The result is a raw byte array rather than a clsZipFile, and it reaches the caller
        /// without any decoding.
        /// </summary>
        public byte[] getSampleFiles(string cFileType, string cInternalFileFormat)
        {
            return base.Channel.getSampleFiles(cFileType, cInternalFileFormat);
        }

        /// <summary>
        /// vVerificationCode comes back in the same reply as the string result. Nothing here stores
        /// it, so keeping it for a later SetUserPassword call is up to the caller.
        /// </summary>
        public string SendForgetPassword(string cUserID, string cUserName, string cFirmNumber, string cEmailID, string cMobileNo, string cSendingFrom, out string vVerificationCode)
        {
            return base.Channel.SendForgetPassword(cUserID, cUserName, cFirmNumber, cEmailID, cMobileNo, cSendingFrom, out vVerificationCode);
        }

        public string SetUserPassword(string cUserID, string cUserName, string cFirmNumber, string cPassword, string cVerificationCode)
        {
            return base.Channel.SetUserPassword(cUserID, cUserName, cFirmNumber, cPassword, cVerificationCode);
        }

        /// <summary>
        /// There are three results here: the returned clsZipFile, the lcFilename string and a
        /// second clsZipFile in tcdealerfile.
        /// </summary>
        public clsZipFile getdealerrank(dealerranking vparam, out string lcFilename, out clsZipFile tcdealerfile)
        {
            return base.Channel.getdealerrank(vparam, out lcFilename, out tcdealerfile);
        }

        public byte[] GetFormDefaultParam(string cOptionName, int nReportCode)
        {
            return base.Channel.GetFormDefaultParam(cOptionName, nReportCode);
        }

        public string SaveDefSetting(LayoutSC mParam)
        {
            return base.Channel.SaveDefSetting(mParam);
        }

        /// <summary>
        /// The dictionary the service returns is handed over as it is, with no copy made and no
        /// check for null.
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
        /// The generic events use typed argument classes, while others use plain
        /// AsyncCompletedEventArgs. A handler runs only when something invokes the event, and
        /// nothing in these methods does.
        /// </summary>
        public event System.EventHandler<GetNewVersionNoCompletedEventArgs> GetNewVersionNoCompleted;

        /// <summary>
        /// AsyncCompletedEventArgs exposes Error, Cancelled and UserState but no result value, so
        /// handlers of this event learn only how the call ended.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> LogoutCompleted;
        
        public event System.EventHandler<CheckConnCompletedEventArgs> CheckConnCompleted;
        
        public event System.EventHandler<DownloadPdfZipCompletedEventArgs> DownloadPdfZipCompleted;
        
        public event System.EventHandler<WELTEZASingleSignCompletedEventArgs> WELTEZASingleSignCompleted;

        public event EventHandler<AsyncCompletedEventArgs> OptionHistoryCompleted;

        public event EventHandler<AsyncCompletedEventArgs> OptionHistoryBaseCompleted;
        
        public event System.EventHandler<FiletoClszipCompletedEventArgs> FiletoClszipCompleted;
        
        public event System.EventHandler<LD_PayrequestCompletedEventArgs> LD_PayrequestCompleted;
        
        public event System.EventHandler<LD_Payrequest_LoadedCompletedEventArgs> LD_Payrequest_LoadedCompleted;
        
        public event System.EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs> LD_MELVATOR_Payrequest_LoadedCompleted;

        /// <summary>
        /// DuplicateChequeNoCompleted and DuplClientChqNoCompleted are separate events, so a
        /// handler attached to one does not receive the other.
        /// </summary>
        public event EventHandler<AsyncCompletedEventArgs> DuplicateChequeNoCompleted;

        public event EventHandler<AsyncCompletedEventArgs> DuplClientChqNoCompleted;
        
        public event System.EventHandler<GetFirmDetailsCompletedEventArgs> GetFirmDetailsCompleted;
        
        public event System.EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompleted;
        
        public event System.EventHandler<GetCTCLTemplateMasterRecordsCompletedEventArgs> GetCTCLTemplateMasterRecordsCompleted;

        /// <summary>
        /// This method takes 34 parameters. Most are int or string, so a call with two of them
        /// swapped still compiles. The out parameter toGridVal sits between tnIgnoreofferforbuy and
        /// tnIgnoreSebimtf rather than at the end.
        /// </summary>
        public clsZipFile Manualposition(string tcDatacriteria, string tcFirmfilter, DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor,
                int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut,
                int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider,
                int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock,
                int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode,string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, out clsZipFile toGridVal, int tnIgnoreSebimtf)
        {
            // Arguments are passed by position, so this list has to keep the declared order of
            // both signatures. Moving any entry passes a value to the wrong parameter with no
            // compile error whenever the types match.
            return base.Channel.Manualposition(tcDatacriteria, tcFirmfilter, tdPoadate, tcFirstexfile, tcSecondexfile, tcExportdatafor,
                 tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnDeducttodayqty, tnStocklogic, tnCfshaircut,
                 tnIpaddress, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnNriclearstocks, tnIgnorePoabenefitflag, tnIgnoreprovider, tnPersonalhaircut,
                 tnIncludemarginstock, tnIgnoreSebimtfmarginstock,
                 tnClearstocksfornonpoa, tnAboveage, tcExchangecode, tcBooktypecode, tcExchangeoperation, tnDealermaster, tnDealerfrontcode, tnIgnoreofferforbuy, out toGridVal, tnIgnoreSebimtf);
        }
    }
}
