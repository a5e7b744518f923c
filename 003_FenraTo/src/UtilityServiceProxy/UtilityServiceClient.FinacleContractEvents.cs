/*
 * Declares the completion events of the utility service client, one per operation. Each event is
 * typed by its own event-args class, so a subscriber gets that operation's outcome through a
 * strongly typed argument. The file holds no logic: it only adds these events to the partial
 * class, which subscribers attach handlers to.
 */
using System;
using System.ServiceModel;
using Model;
using TalteTra;
using DevExpress.Printing;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using System.Windows.Forms;

namespace FenraTo.UtilityServiceProxy
{
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService
    {
        /// <summary>
        /// Each field-like event is null until a handler is attached. Code that raises one must
        /// test it for null first, or the call throws a NullReferenceException. When no handler is
        /// attached, the notification is simply lost.
        /// </summary>
        public event System.EventHandler<getRelFTDelMastExportCompletedEventArgs> getRelFTDelMastExportCompleted;
    
        public event System.EventHandler<SelectInvestorSegmentCompletedEventArgs> SelectInvestorSegmentCompleted;
    
        public event System.EventHandler<UpExportToDORLELIOCompletedEventArgs> UpExportToDORLELIOCompleted;
    
        public event System.EventHandler<UpExportFinacleCompletedEventArgs> UpExportFinacleCompleted;
    
        public event System.EventHandler<ImportFinacleresponceCompletedEventArgs> ImportFinacleresponceCompleted;
    
        public event System.EventHandler<InsertFinacleresimprecordCompletedEventArgs> InsertFinacleresimprecordCompleted;
    
        public event System.EventHandler<UpdateBorrowedFundCompletedEventArgs> UpdateBorrowedFundCompleted;
    
        public event System.EventHandler<UpGetFinacleCompletedEventArgs> UpGetFinacleCompleted;
    
        public event System.EventHandler<GetBorrowedFundCompletedEventArgs> GetBorrowedFundCompleted;
    
        /// <summary>
        /// Several event names here start with a lower-case letter. C# names are case-sensitive, so
        /// subscribers must use each name exactly as it is declared.
        /// </summary>
        public event System.EventHandler<getBankmasterCompletedEventArgs> getBankmasterCompleted;
    
        public event System.EventHandler<DeleteBankRecoCompletedEventArgs> DeleteBankRecoCompleted;
    
        public event System.EventHandler<ProductwiseledbalCompletedEventArgs> ProductwiseledbalCompleted;
    
        public event System.EventHandler<getAgeViolationCompletedEventArgs> getAgeViolationCompleted;
    
        public event System.EventHandler<getSaveAgeViolationCompletedEventArgs> getSaveAgeViolationCompleted;
    
        public event System.EventHandler<GetcllistCompletedEventArgs> GetcllistCompleted;
    
        public event System.EventHandler<getSettleCompletedEventArgs> getSettleCompleted;
    
        public event System.EventHandler<GetClientCompletedEventArgs> GetClientCompleted;
    
        public event System.EventHandler<GenerateContractCompletedEventArgs> GenerateContractCompleted;
    
        public event System.EventHandler<derivativescontractPDFCompletedEventArgs> derivativescontractPDFCompleted;
    
        public event System.EventHandler<GetCommodityCompletedEventArgs> GetCommodityCompleted;
    
        public event System.EventHandler<getDerSettCompletedEventArgs> getDerSettCompleted;
    
        public event System.EventHandler<GetDateRangeCompletedEventArgs> GetDateRangeCompleted;
    
        public event System.EventHandler<getFirmNumCompletedEventArgs> getFirmNumCompleted;
    }
}
