/*
 * Declares the completion events for one group of the service client's asynchronous operations,
 * one event per operation. Each event carries its own argument class. Because the class is
 * partial, these events belong to the same UtilityServiceClient type as the other event groups. A
 * handler has to be attached with += before the matching call starts, or it may miss that call's
 * result.
 */
using System;
using System.ServiceModel;


namespace FenraTo.UtilityServiceProxy
{
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<FenraTo.UtilityServiceProxy.UtilityService>, FenraTo.UtilityServiceProxy.UtilityService
    {
        /// <summary>
        /// Reading lock details and updating a lock are reported through separate events. A screen
        /// that reads a lock and then changes it needs a handler on each.
        /// </summary>
        public event EventHandler<getLockDetailCompletedEventArgs> getLockDetailCompleted;
        public event EventHandler<updateLockUnlockCompletedEventArgs> updateLockUnlockCompleted;
        public event EventHandler<getMemberShipCodeCompletedEventArgs> getMemberShipCodeCompleted;
        public event EventHandler<getPortfolioProductCompletedEventArgs> getPortfolioProductCompleted;
        public event EventHandler<getPortfolioexportCompletedEventArgs> getPortfolioexportCompleted;
        public event EventHandler<getMilesClientListTableCompletedEventArgs> getMilesClientListTableCompleted;
        /// <summary>
        /// TransferMaxPosLmtCompleted and GetFirmListForMaxPosCompleted are independent events, and
        /// nothing here orders them. A caller that needs the firm list before a transfer must wait
        /// for that event first.
        /// </summary>
        public event EventHandler<TransferMaxPosLmtCompletedEventArgs> TransferMaxPosLmtCompleted;
        public event EventHandler<GetFirmListForMaxPosCompletedEventArgs> GetFirmListForMaxPosCompleted;
        public event EventHandler<InsertSebipayoutCompletedEventArgs> InsertSebipayoutCompleted;
        public event EventHandler<UpdateInterestRateCompletedEventArgs> UpdateInterestRateCompleted;
        public event EventHandler<CompanyIssueDetailsCompletedEventArgs> CompanyIssueDetailsCompleted;
        public event EventHandler<companyIssueSizeforNSECompletedEventArgs> companyIssueSizeforNSECompleted;
        public event EventHandler<FOGetExchListCompletedEventArgs> FOGetExchListCompleted;
        public event EventHandler<GetFOContractMultiplierCompletedEventArgs> GetFOContractMultiplierCompleted;
        public event EventHandler<UpdateFirmNameCompletedEventArgs> UpdateFirmNameCompleted;
        public event EventHandler<RoleCheckforChangeFirmCompletedEventArgs> RoleCheckforChangeFirmCompleted;
        public event EventHandler<GetClientAnnexureCompletedEventArgs> GetClientAnnexureCompleted;
        public event EventHandler<getFirmDetailsCompletedEventArgs> getFirmDetailsCompleted;
        public event EventHandler<SaveRakshakDetailsCompletedEventArgs> SaveRakshakDetailsCompleted;
        public event EventHandler<GetObreTroLienDetailsCompletedEventArgs> GetObreTroLienDetailsCompleted;
        public event EventHandler<GetAutoStrikemodificationCompletedEventArgs> GetAutoStrikemodificationCompleted;
        public event EventHandler<NseAuctionFileTransferCompletedEventArgs> NseAuctionFileTransferCompleted;
    }
}
