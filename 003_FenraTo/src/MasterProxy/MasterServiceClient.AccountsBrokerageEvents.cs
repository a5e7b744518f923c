namespace FenraTo.MasterProxy {
    using System;

    /// <summary>
    /// ClientBase`1 için işlemeyi destekleyen İstemci sınıfı.
    /// </summary>
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {

        /// <summary>
        /// GetSetupAccountsMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountsMasterCompletedEventArgs> GetSetupAccountsMasterCompleted;

        /// <summary>
        /// GetDosSetupAccountsMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosSetupAccountsMasterCompletedEventArgs> GetDosSetupAccountsMasterCompleted;

        /// <summary>
        /// GetSetupAccountsDetailsCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountsDetailsCompletedEventArgs> GetSetupAccountsDetailsCompleted;

        /// <summary>
        /// SearchSetupAccountMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<SearchSetupAccountMasterCompletedEventArgs> SearchSetupAccountMasterCompleted;

        /// <summary>
        /// GetSetupAccountMasterUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs> GetSetupAccountMasterUpdateCompleted;

        /// <summary>
        /// GetCashCompanyMasterViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterViewCompletedEventArgs> GetCashCompanyMasterViewCompleted;

        /// <summary>
        /// GetCashCompanyMasterDetailsCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs> GetCashCompanyMasterDetailsCompleted;

        /// <summary>
        /// GetDosCashCompanyMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosCashCompanyMasterCompletedEventArgs> GetDosCashCompanyMasterCompleted;

        /// <summary>
        /// SearchCashCompanyMasterCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<SearchCashCompanyMasterCompletedEventArgs> SearchCashCompanyMasterCompleted;

        /// <summary>
        /// GetCashCompanyMasterUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs> GetCashCompanyMasterUpdateCompleted;

        /// <summary>
        /// GetNormalBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageViewCompletedEventArgs> GetNormalBrokerageViewCompleted;

        /// <summary>
        /// GetNormalBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageUpdateCompletedEventArgs> GetNormalBrokerageUpdateCompleted;

        /// <summary>
        /// GetNormalBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetNormalBrokerageBrowseCompletedEventArgs> GetNormalBrokerageBrowseCompleted;

        /// <summary>
        /// GetDosNormalBrokerageCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosNormalBrokerageCompletedEventArgs> GetDosNormalBrokerageCompleted;

        /// <summary>
        /// GetDeliveryBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs> GetDeliveryBrokerageViewCompleted;

        /// <summary>
        /// GetDeliveryBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs> GetDeliveryBrokerageBrowseCompleted;

        /// <summary>
        /// GetDeliveryBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs> GetDeliveryBrokerageUpdateCompleted;

        /// <summary>
        /// GetDosDeliveryBrokerageCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetDosDeliveryBrokerageCompletedEventArgs> GetDosDeliveryBrokerageCompleted;

        /// <summary>
        /// GetTerminalBrokerageViewCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageViewCompletedEventArgs> GetTerminalBrokerageViewCompleted;

        /// <summary>
        /// GetTerminalBrokerageBrowseCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs> GetTerminalBrokerageBrowseCompleted;

        /// <summary>
        /// GetTerminalBrokerageUpdateCompleted tamamlanma olayı gerçekleştiğinde oluşturulur.
        /// </summary>
        public event System.EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs> GetTerminalBrokerageUpdateCompleted;
    }
}
