/*
 * Declares the completion events of a partial client class that derives from the WCF ClientBase
 * over the SystemSupportService contract and also implements that contract. Each event has its own
 * completed-event-args type, so a handler receives the result of one operation only. Other parts
 * of the partial class share these same events, and a handler has to be attached before a
 * completion is raised in order to receive it.
 */
namespace FenraTo.SystemSupportProxy {
    using System.ServiceModel;
    using System;
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        /// <summary>
        /// As a field-like event, this is null until a handler is attached. When several handlers
        /// are added with +=, raising the event calls them all in the order they were attached.
        /// </summary>
        public event System.EventHandler<ExcecuteprocCompletedEventArgs> ExcecuteprocCompleted;

        public event System.EventHandler<getProfileDetailsCompletedEventArgs> getProfileDetailsCompleted;

        public event System.EventHandler<ProfileDetailsUpdateCompletedEventArgs> ProfileDetailsUpdateCompleted;

        public event System.EventHandler<getExchangeSecurityCodeCompletedEventArgs> getExchangeSecurityCodeCompleted;

        public event System.EventHandler<MyportfoliotransferCompletedEventArgs> MyportfoliotransferCompleted;

        public event System.EventHandler<UserReportDeatailsCompletedEventArgs> UserReportDeatailsCompleted;

        public event System.EventHandler<GroupProfileReportDetailsCompletedEventArgs> GroupProfileReportDetailsCompleted;

        public event System.EventHandler<AuditProfileDetailsCompletedEventArgs> AuditProfileDetailsCompleted;

        public event System.EventHandler<UserAuditRepDeatailsCompletedEventArgs> UserAuditRepDeatailsCompleted;

        public event System.EventHandler<GroupAuditRepDetailsCompletedEventArgs> GroupAuditRepDetailsCompleted;

        public event System.EventHandler<UserLoginRepDetailsCompletedEventArgs> UserLoginRepDetailsCompleted;

        public event System.EventHandler<ClientcodechangeCompletedEventArgs> ClientcodechangeCompleted;

        public event System.EventHandler<ClientcodechangeexportCompletedEventArgs> ClientcodechangeexportCompleted;

        public event System.EventHandler<CpdealsCompletedEventArgs> CpdealsCompleted;
        
        public event System.EventHandler<UpdatePasswordExpiredCompletedEventArgs> UpdatePasswordExpiredCompleted;

        public event System.EventHandler<GetUserLoginDetailsCompletedEventArgs> GetUserLoginDetailsCompleted;

        public event System.EventHandler<getDisclaimerCompletedEventArgs> getDisclaimerCompleted;

        public event System.EventHandler<getTransactiondateDetailsCompletedEventArgs> getTransactiondateDetailsCompleted;

        /// <summary>
        /// A handler attached twice runs twice per raise. Removing it with -= takes off one copy at
        /// a time, so it must be removed twice to stop both.
        /// </summary>
        public event System.EventHandler<ImportspanexchangemarginCompletedEventArgs> ImportspanexchangemarginCompleted;
        public event System.EventHandler<OddLotconversionCompletedEventArgs> OddLotconversionCompleted;
        public event System.EventHandler<SaveOddlotconversionCompletedEventArgs> SaveOddlotconversionCompleted;
        public event System.EventHandler<getImportExchangeTransdateCompletedEventArgs> getImportExchangeTransdateCompleted;
    }
}
