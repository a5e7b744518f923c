/*
 * Declares completion events on the service client. Each event has its own EventArgs type, so a
 * subscriber gets a strongly typed result object along with the sender. Handlers are attached with
 * += and removed with -=. A field-like event stays null until its first handler is attached, so
 * any code raising it must check for null or use ?.Invoke.
 */
namespace FenraTo.SystemSupportProxy {
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {

        /// <summary>
        /// Each event below is field-like. The compiler backs it with a private delegate field plus
        /// add and remove accessors. When raised, its handlers run in the order they were
        /// subscribed.
        /// </summary>
        public event System.EventHandler<SetNewFinancialYearCompletedEventArgs> SetNewFinancialYearCompleted;

        public event System.EventHandler<SetSystemConfigurationCompletedEventArgs> SetSystemConfigurationCompleted;

        public event System.EventHandler<getSebiMTFDetailsCompletedEventArgs> getSebiMTFDetailsCompleted;

        public event System.EventHandler<ExportSebiMTFDetailsCompletedEventArgs> ExportSebiMTFDetailsCompleted;

        public event System.EventHandler<getProductMasterCompletedEventArgs> getProductMasterCompleted;

        public event System.EventHandler<getOperatorWiseSecurityCompletedEventArgs> getOperatorWiseSecurityCompleted;

        public event System.EventHandler<getOperatorWiseDetailsCompletedEventArgs> getOperatorWiseDetailsCompleted;

        public event System.EventHandler<SaveOperatorWiseDetailCompletedEventArgs> SaveOperatorWiseDetailCompleted;

        /// <summary>
        /// Subscribers bind to the exact event name. Renaming this or any other event breaks every
        /// place that attaches a handler to it.
        /// </summary>
        public event System.EventHandler<ImportPoolTransctionCompletedEventArgs> ImportPoolTransctionCompleted;

        public event System.EventHandler<GetSebiMtfdataCompletedEventArgs> GetSebiMtfdataCompleted;

        public event System.EventHandler<PayoutuploadCompletedEventArgs> PayoutuploadCompleted;

        public event System.EventHandler<getClientmasterdetailsCompletedEventArgs> getClientmasterdetailsCompleted;

        public event System.EventHandler<getClientlisttableCompletedEventArgs> getClientlisttableCompleted;

        public event System.EventHandler<SavePayoutuploadCompletedEventArgs> SavePayoutuploadCompleted;

        public event System.EventHandler<DirectPayoutuploadCompletedEventArgs> DirectPayoutuploadCompleted;

        public event System.EventHandler<UpdateTilesThmCompletedEventArgs> UpdateTilesThmCompleted;

        public event System.EventHandler<getBackImgColrCompletedEventArgs> getBackImgColrCompleted;

        public event System.EventHandler<FrrNowVarmarginCompletedEventArgs> FrrNowVarmarginCompleted;

        public event System.EventHandler<SaveFrrNowVarmarginCompletedEventArgs> SaveFrrNowVarmarginCompleted;

        public event System.EventHandler<getMenuDetailaCompletedEventArgs> getMenuDetailaCompleted;

        public event System.EventHandler<UpdateMenusTilesCompletedEventArgs> UpdateMenusTilesCompleted;

        public event System.EventHandler<GetStronPassCompletedEventArgs> GetStronPassCompleted;

        public event System.EventHandler<GetDetailCompletedEventArgs> GetDetailCompleted;
    }
}
