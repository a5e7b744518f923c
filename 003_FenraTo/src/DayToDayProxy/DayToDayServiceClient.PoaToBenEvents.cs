/*
 * Declares the public completion events that DayToDayServiceClient exposes for a group of
 * day-to-day service operations, each typed to its own completed-event-args class. The class's
 * Async methods, such as getLockstateAsync, start their service call on a background task and
 * catch any exception. They then raise their Completed event through the WPF application
 * dispatcher, so handlers run on the UI thread. A handler must be attached before the call
 * finishes: the raising code checks the event for null at that moment and drops the outcome if
 * nobody listens.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        /// <summary>
        /// Each event here is a field-like event: it stays null until a handler is added with +=,
        /// and several handlers can be chained on it.
        /// </summary>
        public event System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> getExchangeOfDateCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> getDPDetAndFirmNumCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> poatonbfcinstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> poatonbfcUpdationCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> poaofftobeninstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> poaofftonbfcUpdationCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> getQuasalixDetailsCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> getSetupParameterCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> RefreshOfflineDataCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> SaveOfflineEntryCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> getExchnageAndClosingMarketCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> getBenHoldingCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> poatobendetailsCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> poatobeninstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> poatobenmarginshortfallCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> PoatobenexportCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> poatobenSmsCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.PoabenformulaCompletedEventArgs> PoabenformulaCompleted;
        
        /// <summary>
        /// Unlike its neighbours, this event uses the base AsyncCompletedEventArgs, which carries
        /// only Error, Cancelled and UserState, so its operation delivers no result value;
        /// BulkUpdateCompleted has the same shape.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PoatoBenSaveCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs> getDospoatomarketinstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs> getDospoatobeninstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getScripwisedetailsCompletedEventArgs> getScripwisedetailsCompleted;
        
        /// <summary>
        /// A handler added with += stays attached to the client instance until it is removed, so
        /// code that subscribes every time a screen opens piles up duplicate handlers that all
        /// fire.
        /// </summary>
        public event System.EventHandler<FenraTo.DayToDayProxy.SaveInsertPhysicalCompletedEventArgs> SaveInsertPhysicalCompleted;
    }
}
