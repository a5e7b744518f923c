using System;
using System.ServiceModel;
using System.Threading.Tasks;
using System.Windows;
using Model;
using TalteTra;

namespace FenraTo.SystemSupportProxy {
    /// <summary>
    /// Serves as a proxy to the SystemSupportService
    /// </summary>
    public partial class SystemSupportServiceClient : ClientBase<SystemSupportService>, SystemSupportService
    {
        /// <summary>
        /// Starts the margin calculation on a background task and returns at once. The caller gets
        /// no result, no completion signal and no error. All 56 values are passed by position to
        /// the synchronous call, and many of them share a type (int flags, DateTime dates, string
        /// codes). Two swapped arguments of the same type still compile and send wrong data, so a
        /// new parameter must go in the same place in both signatures.
        /// </summary>
        public void globalposmargincalcAsync(System.DateTime tdMarketdate, int tnDatasessionid, string tcNsefocode, string tcMcxcurcode, string tcNsecurcode, string tcBsefocode, System.DateTime tdIllstartdate, System.DateTime tdTransactiondate, System.DateTime tdFinancedate, int tnSettlement, string tcBackend, int tnBenstocks, int tnLasPoastock, System.DateTime tdPoadate, System.DateTime tdBentopooldate, System.DateTime tdBentopoolenddate, string tcXmlmarginfile, int tnEnablerules, string tcFilepath, int tnPoamovement, string tcMcxfocode, int tnEntireclients, string tcBsecurcode, int tnClearbalance, int tnMasterstockposition, int tnBentopoolactualcr, System.DateTime tdMtmfinancedate, string tcMcxcomexchange, string tcNcdexcomexchange, string tcNmceexchange, int tnApplybouncedebit, System.DateTime tdMargincrdate, int tnIgnorespan, int tnFamilymargincredit, int tnPersonalpoastocks, int tnExcludecashmargin, System.DateTime tdMargincr1date, int tnNetMtmcredit, int tnExcludeSebimtf, string tcIcexexchangecode, System.DateTime tdTplus1date, int tnApplyCommoditylogic, string tcBsecomexchange, string tcNsecomexchange, int tnIgnorecusaaccount, string tcBsecashexchange, string tcNsecashexchange, int tnPledgeinvocation, System.DateTime tdMtmplus2financedate, int tnIncludet1credit, System.DateTime tdTranminus2date, System.DateTime tdTranminus1date, System.DateTime tdTranminus3date, int tnFullEarlypayincredit, int tnExcludefomargin, int tnIgnoremarginbenefit, object userState = null) {
            // Task.Factory.StartNew uses the current task scheduler, not always the thread pool.
            // If this is called from a task running on another scheduler, the service call runs
            // there too.
            Task.Factory.StartNew(() => {
                try {
                    globalposmargincalc(tdMarketdate, tnDatasessionid, tcNsefocode, tcMcxcurcode, tcNsecurcode, tcBsefocode, tdIllstartdate, tdTransactiondate, tdFinancedate, tnSettlement, tcBackend, tnBenstocks, tnLasPoastock, tdPoadate, tdBentopooldate, tdBentopoolenddate, tcXmlmarginfile, tnEnablerules, tcFilepath, tnPoamovement, tcMcxfocode, tnEntireclients, tcBsecurcode, tnClearbalance, tnMasterstockposition, tnBentopoolactualcr, tdMtmfinancedate, tcMcxcomexchange, tcNcdexcomexchange, tcNmceexchange, tnApplybouncedebit, tdMargincrdate, tnIgnorespan, tnFamilymargincredit, tnPersonalpoastocks, tnExcludecashmargin, tdMargincr1date, tnNetMtmcredit, tnExcludeSebimtf, tcIcexexchangecode, tdTplus1date, tnApplyCommoditylogic, tcBsecomexchange, tcNsecomexchange, tnIgnorecusaaccount, tcBsecashexchange, tcNsecashexchange, tnPledgeinvocation, tdMtmplus2financedate, tnIncludet1credit, tdTranminus2date, tdTranminus1date, tdTranminus3date, tnFullEarlypayincredit, tnExcludefomargin, tnIgnoremarginbenefit);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        

        /// <summary>
        /// Starts the margin export in the background and returns before any file is written. The
        /// call is built only from positional arguments, many of them adjacent strings of the same
        /// shape (exchange, margin file, xml file). A mix-up of two of them compiles and exports to
        /// the wrong file or exchange.
        /// </summary>
        public void marginexportAsync(string tcMtmrepxmlfile, string tcNsefoxmlfile, string tcNsecurxmlfile, string tcMcxcurxmlfile, string tcBsefxmlfile, string tcMcxfoxmlfile, string tcNsemarginfile, string tcNsecurmarginfile, string tcMcxcurmarginfile, string tcBsefmarginfile, string tcNseexchange, string tcNsecurexchange, string tcMcxcurexchange, string tcBsefexchange, System.DateTime tdTransactiondate, string tcMcxcapexchange, string tcMcxcapmarginfile, int tnDatasessionid, string tcFilepath, string tcBackend, string tcBsecurxmlfile, string tcBsecurcode, string tcBsecurmarginfile, string tcMcxcomexchange, string tcMcxcommarginfile, string tcMcxcomxmlfile, string tcNcdexexchange, string tcNcdexmarginfile, string tcNcdexxmlfile, string tcNmceexchange, string tcNmceexchangefile, string tcNmcexmlfile, string NcdxHeader, string tcIcexexchange, string tcIcexexchangefile, string Icexheader, string NmceHeader, int tnEntireclients, int tnSettlement, int tnIncludecollformtm, string tcNsecomexchange, string tcNsecomexchangefile, string tcBsecomexchange, string tcBsecomexchangefile, string tcNsecashexchange, string tcNsecashexchangefile, string tcBsecashexchange, string tcBsecashexchangefile, object userState = null) {
            Task.Factory.StartNew(() => {
                // The lambda captures the parameters, so the call sees the values as they were
                // when this method was entered.
                try {
                    marginexport(tcMtmrepxmlfile, tcNsefoxmlfile, tcNsecurxmlfile, tcMcxcurxmlfile, tcBsefxmlfile, tcMcxfoxmlfile, tcNsemarginfile, tcNsecurmarginfile, tcMcxcurmarginfile, tcBsefmarginfile, tcNseexchange, tcNsecurexchange, tcMcxcurexchange, tcBsefexchange, tdTransactiondate, tcMcxcapexchange, tcMcxcapmarginfile, tnDatasessionid, tcFilepath, tcBackend, tcBsecurxmlfile, tcBsecurcode, tcBsecurmarginfile, tcMcxcomexchange, tcMcxcommarginfile, tcMcxcomxmlfile, tcNcdexexchange, tcNcdexmarginfile, tcNcdexxmlfile, tcNmceexchange, tcNmceexchangefile, tcNmcexmlfile, NcdxHeader, tcIcexexchange, tcIcexexchangefile, Icexheader, NmceHeader, tnEntireclients, tnSettlement, tnIncludecollformtm, tcNsecomexchange, tcNsecomexchangefile, tcBsecomexchange, tcBsecomexchangefile, tcNsecashexchange, tcNsecashexchangefile, tcBsecashexchange, tcBsecashexchangefile);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// OptionName defaults to the empty string when omitted. The exchange details the call
        /// returns are discarded.
        /// </summary>
        public void GetExchangeDetailsAsync(System.DateTime ldTranDate, string OptionName = "", object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GetExchangeDetails(ldTranDate, OptionName);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// Runs the beneficiary upload for the given file in the background. Errors are not
        /// reported to the caller.
        /// </summary>
        public void GetBenuploadAsync(string tcXmlfile, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GetBenupload(tcXmlfile);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The list the call returns is discarded, so this only causes a round trip to the service.
        /// </summary>
        public void GetBenDPlistAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GetBenDPlist();
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The list is captured by reference, not copied. If the caller changes _listExch before
        /// the background call reads it, the service may get the changed contents.
        /// </summary>
        public void ExecubentoclientAsync(string tcXmlfile, System.Collections.Generic.List<Model.BenExchlist> _listExch, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    Execubentoclient(tcXmlfile, _listExch);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// objlstbenup is captured by reference, just like the list passed to
        /// ExecubentoclientAsync. The caller should leave it unchanged until the call has had time
        /// to run.
        /// </summary>
        public void SaveInvalidBenfecRecAsync(System.Collections.Generic.List<Model.Beneficiaryupload> objlstbenup, string lcOption, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    SaveInvalidBenfecRec(objlstbenup, lcOption);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The outcome of the client code check is discarded. A caller needing the answer must use
        /// CheckClientCode directly.
        /// </summary>
        public void CheckClientCodeAsync(string tcClientcode, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    CheckClientCode(tcClientcode);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void GetCompDetailsAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GetCompDetails();
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void getUserDetailsAsync(string lcRole, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    getUserDetails(lcRole);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void getRoleGridDetailsAsync(string lcRole, string OpType, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    getRoleGridDetails(lcRole, OpType);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// RoleList is a byte array captured by reference. Writing to it after this returns can
        /// change what the background call sends. Password and confirmation values are forwarded as
        /// given; this method does no checks of its own.
        /// </summary>
        public void ExProcMenuLvlSecAsync(byte[] RoleList, string UserAction, string lcUsername, string lcPassword, string lcConfPassword, string lcProfile, string icpasswordexpire, string iclocked, string icadmin, string lcResetPass, string lcMobile, string lcEmailId, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    ExProcMenuLvlSec(RoleList, UserAction, lcUsername, lcPassword, lcConfPassword, lcProfile, icpasswordexpire, iclocked, icadmin, lcResetPass, lcMobile, lcEmailId);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// Menu data is sent as one string, UserMenu, in the format the service expects. This
        /// method does not build or check it.
        /// </summary>
        public void UpdateInsertMenusAsync(string UserMenu, string lcoperatorName, string lcFirm, string OptionType, string tcoptionname, int allowclient, int allowusr2save, int regloginno, string regedno, string deviceinfo, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    UpdateInsertMenus(UserMenu, lcoperatorName, lcFirm, OptionType, tcoptionname, allowclient, allowusr2save, regloginno, regedno, deviceinfo);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void getDPIDdetailsAsync(string lcOptionName, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    getDPIDdetails(lcOptionName);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The flag parameters here are ints, passed straight through in order. The value date and
        /// file names reach PoaBenimpo unchanged.
        /// </summary>
        public void PoaBenimpoAsync(System.DateTime tdValuedate, string tcDepository, string tcFilename, string tcPoacode, string strOptionName, string strPOAFileType, int inignoreholidays, int innsdledpm, string lccmainfilename, int lnPersonalFee, string cMarginFileName, string tcMailMarginFileName, int inintraday, int nIgnoreinactive, int inindp37file, int nIgnorenonpoa, int inIncludesaturday, int SpeedECSV, int SHCILNSDLPledge, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    PoaBenimpo(tdValuedate, tcDepository, tcFilename, tcPoacode, strOptionName, strPOAFileType, inignoreholidays, innsdledpm, lccmainfilename, lnPersonalFee, cMarginFileName, tcMailMarginFileName, inintraday, nIgnoreinactive, inindp37file, nIgnorenonpoa, inIncludesaturday, SpeedECSV, SHCILNSDLPledge);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The filter strings are forwarded as given and are not escaped or checked here.
        /// </summary>
        public void GetSearchClientforUccAsync(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GetSearchClientforUcc(tcfirmfilter, tcFiletrcond, tcBranchFilter, tcSubmainstring);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void getExchangeSecurityCodeAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    getExchangeSecurityCode();
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// tlOnlyFile and the other options are forwarded in the order Myportfoliotransfer declares
        /// them. Completion is not reported back.
        /// </summary>
        public void MyportfoliotransferAsync(int tnTrfsettlement, int tnOnlyPortclient, string tcExportcriteria, string tcExchangecode, string tcMethod, int tnInternalcodecompare, bool tlOnlyFile, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    Myportfoliotransfer(tnTrfsettlement, tnOnlyPortclient, tcExportcriteria, tcExchangecode, tcMethod, tnInternalcodecompare, tlOnlyFile);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// DtFrom and DtTo are forwarded in that order. This method does not check that DtFrom
        /// comes before DtTo.
        /// </summary>
        public void UserReportDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    UserReportDeatails(ChkDate, DtFrom, DtTo);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        public void GroupProfileReportDetailsAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    GroupProfileReportDetails();
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// Same shape as UserReportDeatailsAsync: the date range is forwarded as given and the
        /// report data is discarded.
        /// </summary>
        public void AuditProfileDetailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    AuditProfileDetails(ChkDate, DtFrom, DtTo);
                } catch (Exception ex) {
                    return;
                }
              });
        }
        
        /// <summary>
        /// The audit report results are discarded, like the other report calls in this class.
        /// </summary>
        public void UserAuditRepDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            Task.Factory.StartNew(() => {
                try {
                    UserAuditRepDeatails(ChkDate, DtFrom, DtTo);
                } catch (Exception ex) {
                    return;
                }
              });
        }
    }
}
