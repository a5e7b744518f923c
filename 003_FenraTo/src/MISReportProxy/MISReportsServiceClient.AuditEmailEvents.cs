/*
 * Declares completion events on the report service client, which derives from ClientBase over
 * MISReportsService and implements that interface. Each event carries its own typed
 * CompletedEventArgs class, so a subscriber gets results shaped for that one call. The class is
 * partial, and this part holds only event declarations.
 */
namespace FenraTo.MISReportProxy {
    using System;

    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        /// <summary>
        /// As a field-like event, its delegate stays null until a handler is added with +=. Several
        /// handlers are combined and called in the order they were added.
        /// </summary>
        public event System.EventHandler<SaveChangePymtReqStatusCompletedEventArgs> SaveChangePymtReqStatusCompleted;

        public event System.EventHandler<getClientriskDataCompletedEventArgs> getClientriskDataCompleted;

        public event System.EventHandler<GetFilterDataCompletedEventArgs> GetFilterDataCompleted;

        public event System.EventHandler<GetProbablespanDetailsCompletedEventArgs> GetProbablespanDetailsCompleted;

        public event System.EventHandler<getAFLFileExportCompletedEventArgs> getAFLFileExportCompleted;

        /// <summary>
        /// The getAudit events share a naming pattern, but each has its own args type, so a handler
        /// written for one cannot be attached to another.
        /// </summary>
        public event System.EventHandler<getAuditMFNotionalCompletedEventArgs> getAuditMFNotionalCompleted;

        public event System.EventHandler<getAuditTerminalBrokCompletedEventArgs> getAuditTerminalBrokCompleted;

        public event System.EventHandler<getAuditStateDetailsCompletedEventArgs> getAuditStateDetailsCompleted;

        public event System.EventHandler<getAuditBenMasterCompletedEventArgs> getAuditBenMasterCompleted;

        public event System.EventHandler<getAuditLockTableCompletedEventArgs> getAuditLockTableCompleted;

        public event System.EventHandler<getAuditOpeningBalCompletedEventArgs> getAuditOpeningBalCompleted;

        public event System.EventHandler<getAuditHavalaCompletedEventArgs> getAuditHavalaCompleted;

        public event System.EventHandler<getAuditBillSumCompletedEventArgs> getAuditBillSumCompleted;

        public event System.EventHandler<getAuditNoDeliveryCompletedEventArgs> getAuditNoDeliveryCompleted;

        public event System.EventHandler<getHrtBlockAuditCompletedEventArgs> getHrtBlockAuditCompleted;

        public event System.EventHandler<getEmailregisterCompletedEventArgs> getEmailregisterCompleted;

        /// <summary>
        /// Event names mix casing, such as InsertEmailLog and getEmailregister. C# matches names
        /// case-sensitively, so subscribers must use the exact spelling.
        /// </summary>
        public event System.EventHandler<InsertEmailLogCompletedEventArgs> InsertEmailLogCompleted;

        public event System.EventHandler<dosEmailLogRegCompletedEventArgs> dosEmailLogRegCompleted;

        public event System.EventHandler<getPledgeCodeCompletedEventArgs> getPledgeCodeCompleted;

        public event System.EventHandler<getomnyfileexpCompletedEventArgs> getomnyfileexpCompleted;

        public event System.EventHandler<getInspBookofAccountsCompletedEventArgs> getInspBookofAccountsCompleted;

        public event System.EventHandler<ExportInspBookofAccountsCompletedEventArgs> ExportInspBookofAccountsCompleted;

        /// <summary>
        /// Removing a handler with -= detaches only an equal delegate, and removing one that was
        /// never added leaves the list unchanged.
        /// </summary>
        public event System.EventHandler<GetRMClientDetailsCompletedEventArgs> GetRMClientDetailsCompleted;
    }
}
