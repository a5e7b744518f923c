namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        public async void getPledgeHoldingAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getPledgeHolding(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getPledgeHoldingCompleted != null)
                        this.getPledgeHoldingCompleted(this, new getPledgeHoldingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public async void getBenTransactionstmtAsync(int tnEntireexchange, string tcExchange, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBeneficiaryfilter, int tnInclDirectpayout, string tcUploadTrantype, string tcScripfilter, string tcClientfilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, string tcOptionType, System.DateTime tdMarketdate, int tnIncludenotionalentries, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getBenTransactionstmt(tnEntireexchange, tcExchange, tdStartdate, tdEnddate, tcBeneficiaryfilter, tnInclDirectpayout, tcUploadTrantype, tcScripfilter, tcClientfilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter, tcOptionType, tdMarketdate, tnIncludenotionalentries);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getBenTransactionstmtCompleted != null)
                        this.getBenTransactionstmtCompleted(this, new getBenTransactionstmtCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosDematregisterAsync(string tcSettlementfilter, string tcTransactiontype, System.DateTime tdTransactiondate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcScripfilter, string tcClientfilter, bool IsZoom, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosDematregister(out p_OutputType, tcSettlementfilter, tcTransactiontype, tdTransactiondate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcScripfilter, tcClientfilter, IsZoom);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosDematregisterCompleted != null)
                        this.getDosDematregisterCompleted(this, new getDosDematregisterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosPledgeRegisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, string tcOrderdataby, int tncopies, string tcfilename, string OptionType, int tnOnlyError, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputT = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosPledgeRegister(out p_OutputT, tdStartdate, tdEnddate, tnFileType, tcOrderdataby, tncopies, tcfilename, OptionType, tnOnlyError);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosPledgeRegisterCompleted != null)
                        this.getDosPledgeRegisterCompleted(this, new getDosPledgeRegisterCompletedEventArgs(new object[] { mResult, p_OutputT }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosNBFCRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosNBFCRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosNBFCRegisterCompleted != null)
                        this.getDosNBFCRegisterCompleted(this, new getDosNBFCRegisterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosNotionalRegisterAsync(System.DateTime tdTransactionDate, string tcExchangBooktype, string tcSettlementfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosNotionalRegister(out p_OutputType, tdTransactionDate, tcExchangBooktype, tcSettlementfilter, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosNotionalRegisterCompleted != null)
                        this.getDosNotionalRegisterCompleted(this, new getDosNotionalRegisterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        public async void GetNbfcLettersAsync(System.DateTime todayDate, string tcNbfcFirmnumber, int tnUserdefined, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.GetNbfcLetters(todayDate, tcNbfcFirmnumber, tnUserdefined);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.GetNbfcLettersCompleted != null)
                        this.GetNbfcLettersCompleted(this, new GetNbfcLettersCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public async void ExportNBFCPLedgeeRptAsync(string FName, string TelnoFen, string PANNumber, System.DateTime dtTodayDate, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                string mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.ExportNBFCPLedgeeRpt(FName, TelnoFen, PANNumber, dtTodayDate);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.ExportNBFCPLedgeeRptCompleted != null)
                        this.ExportNBFCPLedgeeRptCompleted(this, new ExportNBFCPLedgeeRptCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public async void getPOAIdeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getPOAIdeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getPOAIdeDosFileCompleted != null)
                        this.getPOAIdeDosFileCompleted(this, new getPOAIdeDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public async void getPOAIdMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                int count = 0;
                System.Collections.Generic.List<string> RoleButton = null;
                try
                {
                    if (TwoTier)
                    {
                    }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getPOAIdMaster(out count, out RoleButton, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getPOAIdMasterCompleted != null)
                        this.getPOAIdMasterCompleted(this, new getPOAIdMasterCompletedEventArgs(new object[] { mResult, count, RoleButton }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosArbitrageSmryAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdMarketdate, System.DateTime tdProfitStartdate, System.DateTime tdProfitEnddate, System.DateTime tdProfitmarketdate, int tnAngleselection, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null)
        {            
                await System.Threading.Tasks.Task.Run(() =>
                {
                    Model.clsZipFile mResult = null;
                    System.Exception _Exception = null;
                    string p_OutputType = string.Empty;
                    try
                    {
                        if (TwoTier)
                        { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                        else
                        {
                            var chClient = ServiceFactory.CreateMyReportsClient();
                            mResult = chClient.getDosArbitrageSmry(out p_OutputType, tdStartdate, tdEnddate, tdMarketdate, tdProfitStartdate, tdProfitEnddate, tdProfitmarketdate, tnAngleselection, tnFileType, tncopies, tcfilename, OptionType);
                        }
                    }
                    catch (System.Exception e)
                    {
                        _Exception = e;
                    }
                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                    {
                        if (this.getDosArbitrageSmryCompleted != null)
                            this.getDosArbitrageSmryCompleted(this, new getDosArbitrageSmryCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }));
                });
        }

        public async void getDosActualProfitLossAsync(int tnAngleselection, int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcClientfilter, int tnFirmselection, string tcFirmfilter, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, System.DateTime tdMarketdate, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosActualProfitLoss(out p_OutputType, tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, tcFirmfilter, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput, tdMarketdate);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosActualProfitLossCompleted != null)
                        this.getDosActualProfitLossCompleted(this, new getDosActualProfitLossCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });

        }

        public async void getWindowRptdemattransAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, bool PdfTF, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                
                string mResult = null;
                System.Exception _Exception = null;
                System.Collections.Generic.List<System.String> p_OutputType = null;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getWindowRptdemattrans(out p_OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, PdfTF);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getWindowRptdemattransCompleted != null)
                        this.getWindowRptdemattransCompleted(this, new getWindowRptdemattransCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });

        }

        public async void getDosContractregisterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosContractregister(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OrderBy);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosContractregisterCompleted != null)
                        this.getDosContractregisterCompleted(this, new getDosContractregisterCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }

        public async void getDosBasketAsync(string tcFilename, System.DateTime tdTransactiondate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null)
        {
            await System.Threading.Tasks.Task.Run(() =>
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var chClient = ServiceFactory.CreateMyReportsClient();
                        mResult = chClient.getDosBasket(out p_OutputType, tcFilename, tdTransactiondate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if (this.getDosBasketCompleted != null)
                        this.getDosBasketCompleted(this, new getDosBasketCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                }));
            });
        }
    }
}
