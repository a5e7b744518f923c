/*
 * Declares, within the partial SystemSupportServiceClient, a set of public events, each with its
 * own event-args type, so that callers attach handlers with += and receive that typed data. The
 * class derives from ClientBase<SystemSupportService> and also implements the SystemSupportService
 * interface itself. The only state these declarations hold is each event's handler list.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.IO.Compression;
using System.Windows.Resources;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using DevExpress.Xpf.Grid;
using System.Management;
using System.Net.NetworkInformation;
using System.ServiceModel;
using System.Runtime.Serialization.Json;
using System.Windows.Threading;
using System.Xml.Serialization;
using DevExpress.Xpf.NavBar;
using System.Windows.Media.Effects;

namespace FenraTo.SystemSupportProxy {
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        
        /// <summary>
        /// A field-like event stays null until a handler is attached, and removing its last handler
        /// makes it null again, so code that raises any of these events must check for null or use
        /// ?.Invoke.
        /// </summary>
        public event System.EventHandler<SEBIMTFPosCompletedEventArgs> SEBIMTFPosCompleted;
        public event System.EventHandler<getMarginDetailsCompletedEventArgs> getMarginDetailsCompleted;
        public event System.EventHandler<CollateralDetCompletedEventArgs> CollateralDetCompleted;
        public event System.EventHandler<getExchMasterCompletedEventArgs> getExchMasterCompleted;
        public event System.EventHandler<getClientFundCompletedEventArgs> getClientFundCompleted;
        public event System.EventHandler<CreateDATCompletedEventArgs> CreateDATCompleted;
        public event System.EventHandler<CreateZipCompletedEventArgs> CreateZipCompleted;
        public event System.EventHandler<getExchForActInActCompletedEventArgs> getExchForActInActCompleted;
        public event System.EventHandler<getActInactClientCompletedEventArgs> getActInactClientCompleted;
        public event System.EventHandler<CreateZipForActInactCompletedEventArgs> CreateZipForActInactCompleted;
        public event System.EventHandler<CreateKraUccfileCompletedEventArgs> CreateKraUccfileCompleted;
        /// <summary>
        /// Attaching the same handler twice makes it run twice each time the event is raised.
        /// Removing it once leaves one copy attached, as with any multicast delegate.
        /// </summary>
        public event System.EventHandler<InterestCalcCompletedEventArgs> InterestCalcCompleted;
        public event System.EventHandler<getDetailsCompletedEventArgs> getDetailsCompleted;
        public event System.EventHandler<getIntCalcFirmCompletedEventArgs> getIntCalcFirmCompleted;
        public event System.EventHandler<getIntCalcBranchCompletedEventArgs> getIntCalcBranchCompleted;
        public event System.EventHandler<getIntCalcProductCompletedEventArgs> getIntCalcProductCompleted;
        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;
        public event System.EventHandler<getClientNameCompletedEventArgs> getClientNameCompleted;
        public event System.EventHandler<getAdhocDetailsCompletedEventArgs> getAdhocDetailsCompleted;
        public event System.EventHandler<ImportAdhocFileCompletedEventArgs> ImportAdhocFileCompleted;
        public event System.EventHandler<getExpoDemattransCompletedEventArgs> getExpoDemattransCompleted;
        /// <summary>
        /// Handlers run in the order they were attached, on whichever thread raises the event. A UI
        /// handler may therefore need to marshal its work to the dispatcher.
        /// </summary>
        public event System.EventHandler<GetChatMessageCompletedEventArgs> GetChatMessageCompleted;
        public event System.EventHandler<getMasterLabelidentifierCompletedEventArgs> getMasterLabelidentifierCompleted;
        /// <summary>
        /// If a handler throws, the handlers attached after it do not run for that raise.
        /// </summary>
        public event System.EventHandler<updateMasterlabelCompletedEventArgs> updateMasterlabelCompleted;
    }
}
