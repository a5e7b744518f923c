/*
 * Declares part of a WCF client proxy, a partial class deriving from ClientBase over the
 * QuanevoDataService contract and implementing that contract, and adds twenty-three public events
 * to it. Each event carries its own completed-event-args type, so a subscriber gets a result
 * object tied to one kind of request, such as holding summaries, beneficiary details,
 * delivered-share lists or an arbitrage summary. Because the class is partial, these events join
 * members declared in its other parts.
 */
namespace FenraTo.QueryDataProxy {


public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
    
    /// <summary>
    /// A field-like event: its backing delegate is null until the first += subscription, so any
    /// code raising it must check for null before invoking.
    /// </summary>
    public event System.EventHandler<getBenholdingsumCompletedEventArgs> getBenholdingsumCompleted;
    
    public event System.EventHandler<getBenholdingdosfileCompletedEventArgs> getBenholdingdosfileCompleted;
    
    public event System.EventHandler<getMasterDetCompletedEventArgs> getMasterDetCompleted;
    
    public event System.EventHandler<getCommonMasterDetailsCompletedEventArgs> getCommonMasterDetailsCompleted;
    
    public event System.EventHandler<GetStockAgeingRangeUDSCompletedEventArgs> GetStockAgeingRangeUDSCompleted;
    
    public event System.EventHandler<getExchCompletedEventArgs> getExchCompleted;
    
    public event System.EventHandler<GetBenidCompletedEventArgs> GetBenidCompleted;
    
    public event System.EventHandler<getScripCompletedEventArgs> getScripCompleted;
    
    public event System.EventHandler<getBeneficiarydetailsCompletedEventArgs> getBeneficiarydetailsCompleted;
    
    public event System.EventHandler<getBeneficiaryDetDosprintCompletedEventArgs> getBeneficiaryDetDosprintCompleted;
    
    public event System.EventHandler<getDelSharesDematCompletedEventArgs> getDelSharesDematCompleted;
    
    public event System.EventHandler<getDelSharesClListCompletedEventArgs> getDelSharesClListCompleted;
    
    public event System.EventHandler<getDelSharesDematDosFileCompletedEventArgs> getDelSharesDematDosFileCompleted;
    
    /// <summary>
    /// Handlers attach with += and detach with -=, and several handlers on one event run in the
    /// order they subscribed.
    /// </summary>
    public event System.EventHandler<getGlobalDelSharesDematCompletedEventArgs> getGlobalDelSharesDematCompleted;
    
    public event System.EventHandler<getGlobalDelSharesClListCompletedEventArgs> getGlobalDelSharesClListCompleted;
    
    public event System.EventHandler<getGlobalDelSharesDosFileCompletedEventArgs> getGlobalDelSharesDosFileCompleted;
    
    public event System.EventHandler<getSettleDateCompletedEventArgs> getSettleDateCompleted;
    
    public event System.EventHandler<getDematClientCompletedEventArgs> getDematClientCompleted;
    
    public event System.EventHandler<getDematHldgsDatfilesCompletedEventArgs> getDematHldgsDatfilesCompleted;
    
    public event System.EventHandler<getDematClientListCompletedEventArgs> getDematClientListCompleted;
    
    public event System.EventHandler<demattransactionCompletedEventArgs> demattransactionCompleted;
    
    public event System.EventHandler<getDosdemattransactionCompletedEventArgs> getDosdemattransactionCompleted;
    
    /// <summary>
    /// Subscribe before starting the matching request if the handler must see its result, since an
    /// event raised with no handler attached is not queued or replayed.
    /// </summary>
    public event System.EventHandler<getArbitrageSummaryCompletedEventArgs> getArbitrageSummaryCompleted;
}
}
