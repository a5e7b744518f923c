namespace FenraTo.MainReportProxy {
    
    public delegate void ClientWiseDPCDetailsCompletedEventHandler(object sender, ClientWiseDPCDetailsCompletedEventArgs e);

    public delegate void ImportDPCDetailsCompletedEventHandler(object sender, ImportDPCDetailsCompletedEventArgs e);

    public delegate void ImportMarginStatementCompletedEventHandler(object sender, ImportMarginStatementCompletedEventArgs e);

    public delegate void JvParamListCompletedEventHandler(object sender, JvParamListCompletedEventArgs e);

    public delegate void UpdateProcessCashbankLogCompletedEventHandler(object sender, UpdateProcessCashbankLogCompletedEventArgs e);

    public delegate void getCashBankChkrMakerDeatilsCompletedEventHandler(object sender, getCashBankChkrMakerDeatilsCompletedEventArgs e);

    public delegate void getCashBankLOGReportCompletedEventHandler(object sender, getCashBankLOGReportCompletedEventArgs e);

    public delegate void getCashbankcheckermakerRefreshCompletedEventHandler(object sender, getCashbankcheckermakerRefreshCompletedEventArgs e);

    public delegate void getClientListCompletedEventHandler(object sender, getClientListCompletedEventArgs e);

    public delegate void getDosCashbankcheckermakerCompletedEventHandler(object sender, getDosCashbankcheckermakerCompletedEventArgs e);

    public delegate void getDosReportJournalvoucherCompletedEventHandler(object sender, getDosReportJournalvoucherCompletedEventArgs e);

    public delegate void getJVSeriesCompletedEventHandler(object sender, getJVSeriesCompletedEventArgs e);

    public delegate void getJournalRegisterCompletedEventHandler(object sender, getJournalRegisterCompletedEventArgs e);

    public delegate void getJournalvoucherRefreshCompletedEventHandler(object sender, getJournalvoucherRefreshCompletedEventArgs e);

    public delegate void getNCDClientBenCompletedEventHandler(object sender, getNCDClientBenCompletedEventArgs e);

    public delegate void getNotionalProfitLossSummaryCompletedEventHandler(object sender, getNotionalProfitLossSummaryCompletedEventArgs e);
}
