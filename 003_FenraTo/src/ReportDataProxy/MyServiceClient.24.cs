namespace FenraTo.ReportDataProxy {
    using System.Diagnostics;
    using System.ServiceModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [DebuggerStepThroughAttribute()]
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        public void GetDosDirectClientMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.GetDosDirectClientMaster(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, 
                                ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, 
                                redUds, chkEntAcc, chkAlphaSel, tcFirmname);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinReportUserAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinReportUserAudit(ChkDate, DtFrom, DtTo);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinReportGroupAuditAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinReportGroupAudit();
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinReportProfileAuditAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinReportProfileAudit(ChkDate, DtFrom, DtTo);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinRepoProfileDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinRepoProfileDetails();
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinUserAuditRepDeatailsAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinUserAuditRepDeatails(ChkDate, DtFrom, DtTo);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void GroupAuditWinReportAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.GroupAuditWinReport(ChkDate, DtFrom, DtTo);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void WinRepUserLoginAsync(string ChkDate, System.DateTime DtFrom, System.DateTime DtTo, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.WinRepUserLogin(ChkDate, DtFrom, DtTo);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void billplusfinanceAsync(System.DateTime dtStartDate, System.DateTime dtEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.billplusfinance(dtStartDate, dtEndDate);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getBillFinancialFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, int SummaryReport, string FileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getBillFinancialFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, 
                                SummaryReport, FileName);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void StampChargesAsync(int tnEntireExchange, string tcExchange, string tcStateselection, System.DateTime StartDate, System.DateTime EndDate, string OptionName, int tnBondstampcharges, int tnIncludeauction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.StampCharges(tnEntireExchange, tcExchange, tcStateselection, StartDate, EndDate, 
                                OptionName, tnBondstampcharges, tnIncludeauction);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void statestampchargesjvAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcSeriescode, string tcSeriestag, int tnEntireexchange, string tcExchcode, string tcExchangeoperation, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, System.DateTime tdJournaldate, int tnAngleselection, int tnBondstampcharges, int tnIncludeauction, string OptionName, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.statestampchargesjv(tdStartdate, tdEnddate, tnDatasessionid, tcSeriescode, tcSeriestag, 
                                tnEntireexchange, tcExchcode, tcExchangeoperation, tcNarrationline1, tcNarrationline2, 
                                tcNarrationline3, tcNarrationline4, tdJournaldate, tnAngleselection, tnBondstampcharges, 
                                tnIncludeauction, OptionName, lnEntireZone, lcZone, lnEntireBranch, 
                                lcBranch, lnEntireRegion, lcRegion, tnFinancePosting);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getCashSegmentFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate, string OptionName, string COState, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getCashSegmentFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, 
                                FileName, StartDate, EndDate, OptionName, COState);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getExciseTaxPayableAsync(int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getExciseTaxPayable(tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, 
                                lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, 
                                lcBranch, lnEntireRegion, lcRegion);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getExciseFileAsync(string cOutputFileName, string DateTime, int tnNoOfCopies, string Telnofen, string tcAction, string FileName, System.DateTime StartDate, System.DateTime EndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getExciseFile(cOutputFileName, DateTime, tnNoOfCopies, Telnofen, tcAction, 
                                FileName, StartDate, EndDate);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getGSTTaxPayableAsync(int tnAngleSelection, System.DateTime ldStartDate, System.DateTime ldEndDate, int lnEntireExchange, string lcExchange, string lcMainstring, string lcSubstring, int lnEntireZone, string lcZone, int lnEntireBranch, string lcBranch, int lnEntireRegion, string lcRegion, int tnFinancePosting, string CsvFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getGSTTaxPayable(tnAngleSelection, ldStartDate, ldEndDate, lnEntireExchange, lcExchange, 
                                lcMainstring, lcSubstring, lnEntireZone, lcZone, lnEntireBranch, 
                                lcBranch, lnEntireRegion, lcRegion, tnFinancePosting, CsvFileName);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getGSTTaxExportAsync(int tnAngleSelection, string tcXMLFileName, string tcJvXmlfile, string tcB2cxmlfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getGSTTaxExport(tnAngleSelection, tcXMLFileName, tcJvXmlfile, tcB2cxmlfile);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getPercOfExchTurnAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getPercOfExchTurn(ldStartDate, ldEndDate, OptionName);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDOSPercOfExchAsync(string tcOutputFileName, int noOfCopies, string tcAction, string lcFileName, System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDOSPercOfExch(tcOutputFileName, noOfCopies, tcAction, lcFileName, ldStartDate, 
                                ldEndDate, OptionName);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDOSLienFundAsync(string tcOutputFileName, int noOfCopies, string tcAction, string FileName, int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDOSLienFund(tcOutputFileName, noOfCopies, tcAction, FileName, lnEntireDate, 
                                ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, 
                                tnAcrosssegment);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getLienFundTrAsync(int lnEntireDate, System.DateTime ldStartDate, System.DateTime ldEndDate, string tcOrderBy, string OptionName, int MissingPAN, int tnAcrosssegment, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getLienFundTr(lnEntireDate, ldStartDate, ldEndDate, tcOrderBy, OptionName, MissingPAN, 
                                tnAcrosssegment);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getBankDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string lcSubString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, lcSubString);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getBeneficiaryholdingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getBeneficiaryholding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, 
                                tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, 
                                tnEntirezone, tcZonefilter, tdMarketdate);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getPledgeHoldingAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getPledgeHolding(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, 
                                tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getBenTransactionstmtAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getBenTransactionstmt(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, 
                                tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, 
                                tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, 
                                tcOptionType, tdMarketdate, tnIncludenotionalentries);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosDematregister(tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, 
                                tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, 
                                tcClientfilter, IsZoom);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, string tcOrderdataby, int tncopies, string tcfilename, string OptionType, int tnOnlyError, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosPledgeRegister(tdStartdate, tdEnddate, tnFileType, tcOrderdataby, tncopies, 
                                tcfilename, OptionType, tnOnlyError);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosNBFCRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosNBFCRegister(tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, 
                                tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosNotionalRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosNotionalRegister(tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, 
                                tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void GetNbfcLettersAsync(System.DateTime todayDate, string tcNbfcFirmnumber, int tnUserdefined, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.GetNbfcLetters(todayDate, tcNbfcFirmnumber, tnUserdefined);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void ExportNBFCPLedgeeRptAsync(string FName, string TelnoFen, string PANNumber, System.DateTime dtTodayDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.ExportNBFCPLedgeeRpt(FName, TelnoFen, PANNumber, dtTodayDate);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getPOAIdeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getPOAIdeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getPOAIdMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getPOAIdMaster(RecordNum, AllRecords, tcOptionType);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosArbitrageSmryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosArbitrageSmry(tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, 
                                tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, 
                                OptionType);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosActualProfitLoss(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, 
                                tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, 
                                tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, 
                                OptionType, tcReportOutput, tdMarketdate);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getWindowRptdemattransAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, bool PdfTF, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getWindowRptdemattrans(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, 
                                tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, 
                                ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, 
                                redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, PdfTF);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosContractregister(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, 
                                OrderBy);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
        
        public void getDosBasketAsync(string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                try {
                    base.Channel.getDosBasket(tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename, OptionType);
                } catch (System.Exception e) {
                    throw new System.ServiceModel.FaultException<System.Exception>(e);
                }
            });
        }
    }
}
