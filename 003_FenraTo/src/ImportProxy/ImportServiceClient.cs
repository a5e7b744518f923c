using System;
using System.Windows;
using System.Collections.Generic;

namespace FenraTo.ImportProxy
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ImportServiceClient : System.ServiceModel.ClientBase<ImportService>, ImportService
    {
        Boolean TwoTier = (Application.Current as FenraTo.App).TwoTier;
        Model.modUser CurrentUserObj = new Model.modUser()
        {
            UserName = (Application.Current as FenraTo.App).gcUserid,
            DataString = (Application.Current as FenraTo.App).gcDataString,
            Password = (Application.Current as FenraTo.App).gcUserPass,
            FirmNumber = (Application.Current as FenraTo.App).gcFirmnumber,
            FinancialYear = (Application.Current as FenraTo.App).gcFinancialYear,
            CINNumber = CurrentCompany.CiNumber,
            BranchID = CurrentCompany.BranchId,
            CompanyAddress1 = CurrentCompany.address1,
            CompanyAddress2 = CurrentCompany.address2,
            TelnoFen = CurrentCompany.Telnofen,
            FromEmailAddress = "",
            FromEmailDisplayName = "",
            OleClass = CurrentUser.OleClass
        };

        public event EventHandler<ImportHairCutCompletedEventArgs> ImportHairCutCompleted;
        public event EventHandler<getExchangeMasterCompletedEventArgs> getExchangeMasterCompleted;
        public event EventHandler<FtodinvarCompletedEventArgs> FtodinvarCompleted;
        public event EventHandler<PaymentImportCompletedEventArgs> PaymentImportCompleted;
        public event EventHandler<ImportBankMICRCompletedEventArgs> ImportBankMICRCompleted;
        public event EventHandler<ImportPhysicalClientCompletedEventArgs> ImportPhysicalClientCompleted;
        public event EventHandler<ODINWebMappingCompletedEventArgs> ODINWebMappingCompleted;
        public event EventHandler<getOdin2faexportCompletedEventArgs> getOdin2faexportCompleted;
        public event EventHandler<ODINfirmlistCompletedEventArgs> ODINfirmlistCompleted;
        public event EventHandler<PaymentReqImportCompletedEventArgs> PaymentReqImportCompleted;
        public event EventHandler<BankmappingCompletedEventArgs> BankmappingCompleted;
        public event EventHandler<UpdateClientMasterCompletedEventArgs> UpdateClientMasterCompleted;
        public event EventHandler<getImportSpiceReversalCompletedEventArgs> getImportSpiceReversalCompleted;
        public event EventHandler<getDpDetailsCompletedEventArgs> getDpDetailsCompleted;
        public event EventHandler<getPOARegistrationCompletedEventArgs> getPOARegistrationCompleted;
        public event EventHandler<getRCBCLMasterCompletedEventArgs> getRCBCLMasterCompleted;
        public event EventHandler<getRCBDLConversionCompletedEventArgs> getRCBDLConversionCompleted;
        public event EventHandler<getNSEPrnFileCompletedEventArgs> getNSEPrnFileCompleted;
        public event EventHandler<getARBDLConversionCompletedEventArgs> getARBDLConversionCompleted;
        public event EventHandler<getNSESqOffConversionCompletedEventArgs> getNSESqOffConversionCompleted;
        public event EventHandler<CheckTradeRoleCompletedEventArgs> CheckTradeRoleCompleted;
        public event EventHandler<getSeriesBankDetailsCompletedEventArgs> getSeriesBankDetailsCompleted;
        public event EventHandler<getExtBankFileInterfaceCompletedEventArgs> getExtBankFileInterfaceCompleted;
        public event EventHandler<getBenInformationCompletedEventArgs> getBenInformationCompleted;
        public event EventHandler<getFirmMasterCompletedEventArgs> getFirmMasterCompleted;
        public event EventHandler<getArbitrageClientsCompletedEventArgs> getArbitrageClientsCompleted;
        public event EventHandler<getClearingMembersCompletedEventArgs> getClearingMembersCompleted;
        public event EventHandler<getFOBanScripExportCompletedEventArgs> getFOBanScripExportCompleted;
        public event EventHandler<OmnenowderivativesbannedCompletedEventArgs> OmnenowderivativesbannedCompleted;
        public event EventHandler<getImportEKYCCompletedEventArgs> getImportEKYCCompleted;
        public event EventHandler<GetRolesDetailsCompletedEventArgs> GetRolesDetailsCompleted;

        public ImportServiceClient()
        {
        }

        public ImportServiceClient(string endpointConfigurationName) : base(endpointConfigurationName)
        {
        }

        public ImportServiceClient(string endpointConfigurationName, string remoteAddress) : base(endpointConfigurationName, remoteAddress)
        {
        }

        public ImportServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : base(endpointConfigurationName, remoteAddress)
        {
        }

        public ImportServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : base(binding, remoteAddress)
        {
        }

        public string ImportHairCut(string tcFilename, string tcExchange, DateTime tdTransactionDate, int tnImpTZScrip, string lcmainfilename, int tnApprovedScrip, int tnmutualver, int inapplytopledgescrips)
        {
            return Channel.ImportHairCut(tcFilename, tcExchange, tdTransactionDate, tnImpTZScrip, lcmainfilename, tnApprovedScrip, tnmutualver, inapplytopledgescrips);
        }

        public void ImportHairCutAsync(string tcFilename, string tcExchange, DateTime tdTransactionDate, int tnImpTZScrip, string lcmainfilename, int tnApprovedScrip, int tnmutualver, int inapplytopledgescrips, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).GetImportHairCut(tcFilename, tcExchange, tdTransactionDate, tnImpTZScrip, lcmainfilename, tnApprovedScrip, tnmutualver, inapplytopledgescrips);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.ImportHairCut(tcFilename, tcExchange, tdTransactionDate, tnImpTZScrip, lcmainfilename, tnApprovedScrip, tnmutualver, inapplytopledgescrips);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (ImportHairCutCompleted != null)
                        ImportHairCutCompleted(this, new ImportHairCutCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile getExchangeMaster()
        {
            return Channel.getExchangeMaster();
        }

        public void getExchangeMasterAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getExchangeMaster();
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.getExchangeMaster();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (getExchangeMasterCompleted != null)
                        getExchangeMasterCompleted(this, new getExchangeMasterCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile Ftodinvar(string tcFilename, string tcOperation, double tnAddpercentage, int tnAddVarToCurrent)
        {
            return Channel.Ftodinvar(tcFilename, tcOperation, tnAddpercentage, tnAddVarToCurrent);
        }

        public void FtodinvarAsync(string tcFilename, string tcOperation, double tnAddpercentage, int tnAddVarToCurrent, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).Ftodinvar(tcFilename, tcOperation, tnAddpercentage, tnAddVarToCurrent);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.Ftodinvar(tcFilename, tcOperation, tnAddpercentage, tnAddVarToCurrent);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (FtodinvarCompleted != null)
                        FtodinvarCompleted(this, new FtodinvarCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile PaymentImport(out int nBatchNo, string mResult, string tcOptionName, string PayDetFileName, string icmainfilename, string tcPayxmlFile, bool tlReversepayment, bool tbFileterd)
        {
            return Channel.PaymentImport(out nBatchNo, mResult, tcOptionName, PayDetFileName, icmainfilename, tcPayxmlFile, tlReversepayment, tbFileterd);
        }

        public void PaymentImportAsync(string _Result, string tcOptionName, string PayDetFileName, string icmainfilename, string tcPayxmlFile, bool tlReversepayment = false, bool tbFileterd = false, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int nBatchNo = 0;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.BLLPaymentImport(CurrentUserObj).PaymentImport(_Result, tcOptionName, ref nBatchNo, PayDetFileName, icmainfilename, tcPayxmlFile, tlReversepayment, tbFileterd);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.PaymentImport(out nBatchNo, _Result, tcOptionName, PayDetFileName, icmainfilename, tcPayxmlFile, tlReversepayment, tbFileterd);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (PaymentImportCompleted != null)
                        PaymentImportCompleted(this, new PaymentImportCompletedEventArgs(
                        new object[] { mResult, nBatchNo }, _Exception, false, userState));
                }));
            });
        }

        public string ImportBankMICR(string tcFilename)
        {
            return Channel.ImportBankMICR(tcFilename);
        }

        public void ImportBankMICRAsync(string tcFilename, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportBankMICR(CurrentUserObj).GetImportHairCut(tcFilename);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.ImportBankMICR(tcFilename);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (ImportBankMICRCompleted != null)
                        ImportBankMICRCompleted(this, new ImportBankMICRCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public string ImportPhysicalClient(string tcFilename, string tcfirmname)
        {
            return Channel.ImportPhysicalClient(tcFilename, tcfirmname);
        }

        public void ImportPhysicalClientAsync(string tcFilename, string tcfirmname, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportPhysicalClient(CurrentUserObj).GetImportPhysicalClient(tcFilename, tcfirmname);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.ImportPhysicalClient(tcFilename, tcfirmname);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (ImportPhysicalClientCompleted != null)
                        ImportPhysicalClientCompleted(this, new ImportPhysicalClientCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile ODINWebMapping(string tcfirmnumber, string tcContactfile, string tcBlankemailaddress, string tcBlankmobilenumber, DateTime tdDateofbirth, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate)
        {
            return Channel.ODINWebMapping(tcfirmnumber, tcContactfile, tcBlankemailaddress, tcBlankmobilenumber, tdDateofbirth, tnEntiredate, tdStartdate, tdEnddate);
        }

        public void ODINWebMappingAsync(string tcfirmnumber, string tcContactfile, string tcBlankemailaddress, string tcBlankmobilenumber, DateTime tdDateofbirth, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportPhysicalClient(CurrentUserObj).getOdinwebcontactlist(tcfirmnumber, tcContactfile, tcBlankemailaddress, tcBlankmobilenumber, tdDateofbirth, tnEntiredate, tdStartdate, tdEnddate);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.ODINWebMapping(tcfirmnumber, tcContactfile, tcBlankemailaddress, tcBlankmobilenumber, tdDateofbirth, tnEntiredate, tdStartdate, tdEnddate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (ODINWebMappingCompleted != null)
                        ODINWebMappingCompleted(this, new ODINWebMappingCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile getOdin2faexport(string tcFirmnumber, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate, int tnVendornumber, int tnLoginLevel)
        {
            return Channel.getOdin2faexport(tcFirmnumber, tnEntiredate, tdStartdate, tdEnddate, tnVendornumber, tnLoginLevel);
        }

        public void getOdin2faexportAsync(string tcFirmnumber, int tnEntiredate, DateTime tdStartdate, DateTime tdEnddate, int tnVendornumber, int tnLoginLevel, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportPhysicalClient(CurrentUserObj).getOdin2faexport(tcFirmnumber, tnEntiredate, tdStartdate, tdEnddate, tnVendornumber, tnLoginLevel);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.getOdin2faexport(tcFirmnumber, tnEntiredate, tdStartdate, tdEnddate, tnVendornumber, tnLoginLevel);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (getOdin2faexportCompleted != null)
                        getOdin2faexportCompleted(this, new getOdin2faexportCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile ODINfirmlist()
        {
            return Channel.ODINfirmlist();
        }

        public void ODINfirmlistAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportPhysicalClient(CurrentUserObj).getFirmforODIN();
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.ODINfirmlist();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (ODINfirmlistCompleted != null)
                        ODINfirmlistCompleted(this, new ODINfirmlistCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile PaymentReqImport(string tcFilename, int tnIgnorepay, string lcmainfilename)
        {
            return Channel.PaymentReqImport(tcFilename, tnIgnorepay, lcmainfilename);
        }

        public void PaymentReqImportAsync(string tcFilename, int tnIgnorepay, string lcmainfilename, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllPaymentReqImport(CurrentUserObj).getPaymentRequestImport(tcFilename, tnIgnorepay, lcmainfilename);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.PaymentReqImport(tcFilename, tnIgnorepay, lcmainfilename);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (PaymentReqImportCompleted != null)
                        PaymentReqImportCompleted(this, new PaymentReqImportCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public List<Model.clsZipFile> Bankmapping(string tcFilename, string tcFirmnumber, string tcOdinResponsefile, int tnIncludedormant, string tcFormOption, DateTime tdStartdate, DateTime tdEnddate, int tnOnlymodified)
        {
            return Channel.Bankmapping(tcFilename, tcFirmnumber, tcOdinResponsefile, tnIncludedormant, tcFormOption, tdStartdate, tdEnddate, tnOnlymodified);
        }

        public void BankmappingAsync(string tcFilename, string tcFirmnumber, string tcOdinResponsefile, int tnIncludedormant, string tcFormOption, DateTime tdStartdate, DateTime tdEnddate, int tnOnlymodified, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                List<Model.clsZipFile> mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportPhysicalClient(CurrentUserObj).Bankmapping(tcFilename, tcFirmnumber, tcOdinResponsefile, tnIncludedormant, tcFormOption, tdStartdate, tdEnddate, tnOnlymodified);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.Bankmapping(tcFilename, tcFirmnumber, tcOdinResponsefile, tnIncludedormant, tcFormOption, tdStartdate, tdEnddate, tnOnlymodified);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (BankmappingCompleted != null)
                        BankmappingCompleted(this, new BankmappingCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile UpdateClientMaster(string tcFileName, string tcBulkUpdateOption)
        {
            return Channel.UpdateClientMaster(tcFileName, tcBulkUpdateOption);
        }

        public void UpdateClientMasterAsync(string tcFileName, string tcBulkUpdateOption, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllClientUpdationMaster(CurrentUserObj).UpdateClientMaster(tcFileName, tcBulkUpdateOption, "");
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.UpdateClientMaster(tcFileName, tcBulkUpdateOption);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (UpdateClientMasterCompleted != null)
                        UpdateClientMasterCompleted(this, new UpdateClientMasterCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public string getImportSpiceReversal(string tcFilename, string tcOptionType, string tcExchange, string tcOperation, string tcSegmentPer, long tnSpanShot, DateTime tdTransDt)
        {
            return Channel.getImportSpiceReversal(tcFilename, tcOptionType, tcExchange, tcOperation, tcSegmentPer, tnSpanShot, tdTransDt);
        }

        public void getImportSpiceReversalAsync(string tcFilename, string tcOptionType, string tcExchange, string tcOperation, string tcSegmentPer, long tnSpanShot, DateTime tdTransDt, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getImpotSpiceReversal(tcFilename, tcOptionType, tcExchange, tcOperation, tcSegmentPer, tnSpanShot, tdTransDt);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.getImportSpiceReversal(tcFilename, tcOptionType, tcExchange, tcOperation, tcSegmentPer, tnSpanShot, tdTransDt);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (getImportSpiceReversalCompleted != null)
                        getImportSpiceReversalCompleted(this, new getImportSpiceReversalCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile getDpDetails()
        {
             return Channel.getDpDetails();
        }

        public void getDpDetailsAsync(object userState = null)
        {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getDpDetails();
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.getDpDetails();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (getDpDetailsCompleted != null)
                        getDpDetailsCompleted(this, new getDpDetailsCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                 }));
               
            });
        }

        public string getPOARegistration(out Model.clsZipFile vFileDetail, string tcExchange, string tcDpId, string tcPOAId, string tcSpicePOAFile, string tcOptionType, string tcDDPIclient)
        {
            return Channel.getPOARegistration(out vFileDetail, tcExchange, tcDpId, tcPOAId, tcSpicePOAFile, tcOptionType, tcDDPIclient);
        }

        public void getPOARegistrationAsync(string tcExchange, string tcDpId, string tcPOAId, string tcSpicePOAFile, string tcOptionType, string tcDDPIclient, object userState = null)
        {
            Exception _Exception = null;
             System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 string mResult = null;
                 Model.clsZipFile vFileDetail = null;
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                         mResult = new BLL.bllImportHairCut(CurrentUserObj).getPOARegistration(tcExchange, tcDpId, tcPOAId, tcSpicePOAFile, ref vFileDetail, tcOptionType, tcDDPIclient);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();
                         mResult = _ImportClient.getPOARegistration(out vFileDetail, tcExchange, tcDpId, tcPOAId, tcSpicePOAFile, tcOptionType, tcDDPIclient);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getPOARegistrationCompleted != null)
                         getPOARegistrationCompleted(this, new getPOARegistrationCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getRCBCLMaster()
        {
            return Channel.getRCBCLMaster();
        }

        public void getRCBCLMasterAsync(object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Model.clsZipFile mResult = null;
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getRCBCLMaster();
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                       mResult = _ImportClient.getRCBCLMaster();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getRCBCLMasterCompleted != null)
                         getRCBCLMasterCompleted(this, new getRCBCLMasterCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getRCBDLConversion(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, DateTime tdPayoutdate)
        {
            return Channel.getRCBDLConversion(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, tdPayoutdate);
        }

        public void getRCBDLConversionAsync(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, DateTime tdPayoutdate, object userState = null)
        {
            Exception _Exception = null;

               System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail =null;
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getRCBDLConversion(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, ref vFileDetail, tdPayoutdate);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getRCBDLConversion(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, tdPayoutdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getRCBDLConversionCompleted != null)
                         getRCBDLConversionCompleted(this, new getRCBDLConversionCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getNSEPrnFile(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcFiletype, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcCdslFiletoimport, string tcNsdlFiletoImport, DateTime tdPayoutdate)
        {
            return Channel.getNSEPrnFile(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcFiletype, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcCdslFiletoimport, tcNsdlFiletoImport, tdPayoutdate);
        }

        public void getNSEPrnFileAsync(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, string tcFiletype, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcCdslFiletoimport, string tcNsdlFiletoImport, DateTime tdPayoutdate, object userState = null)
        {
            Exception _Exception = null;

                System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail=null;
                try
                {
                     ImportService _ImportClient;

                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getNSEPrnFile(tcFilename, tcExchangecode, 
                            tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcFiletype, 
                            tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcCdslFiletoimport, tcNsdlFiletoImport, ref vFileDetail, tdPayoutdate);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getNSEPrnFile(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcFiletype, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcCdslFiletoimport, tcNsdlFiletoImport, tdPayoutdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getNSEPrnFileCompleted != null)
                         getNSEPrnFileCompleted(this, new getNSEPrnFileCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getARBDLConversion(out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, DateTime tdPayoutDate)
        {
            return Channel.getARBDLConversion(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, tdPayoutDate);
        }

        public void getARBDLConversionAsync(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, string tcFiletoimport, DateTime tdPayoutDate, object userState = null)
        {
            Exception _Exception = null;
             System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail =null;
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getARBDLConversion(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, tdPayoutDate, ref vFileDetail);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getARBDLConversion(out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tcFiletoimport, tdPayoutDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getARBDLConversionCompleted != null)
                         getARBDLConversionCompleted(this, new getARBDLConversionCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getNSESqOffConversion(out string tcFileimport, out Model.clsZipFile vFileDetail, string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnIgnoreStt)
        {
            return Channel.getNSESqOffConversion(out tcFileimport, out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnIgnoreStt);
        }

        public void getNSESqOffConversionAsync(string tcFilename, string tcExchangecode, string tcBooktypecode, int tnSettlement, DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, int tnCreditcloseout, int tnIgnoreStt, object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 string tcFileimport = string.Empty;
                 Model.clsZipFile vFileDetail = null;
                try
                {
                     ImportService _ImportClient;

                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getNSESqOffConversion(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, ref tcFileimport, ref vFileDetail, tnIgnoreStt);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getNSESqOffConversion(out tcFileimport, out vFileDetail, tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tnCreditcloseout, tnIgnoreStt);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getNSESqOffConversionCompleted != null)
                         getNSESqOffConversionCompleted(this, new getNSESqOffConversionCompletedEventArgs(
                         new object[] { mResult, tcFileimport, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public string CheckTradeRole(string strRoleName)
        {
            return Channel.CheckTradeRole(strRoleName);
        }

        public void CheckTradeRoleAsync(string strRoleName, object userState = null)
        {
              System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                      ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).CheckTradeRole(strRoleName);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.CheckTradeRole(strRoleName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (CheckTradeRoleCompleted != null)
                        CheckTradeRoleCompleted(this, new CheckTradeRoleCompletedEventArgs(
                        new object[] { mResult }, _Exception, false, userState));
                }));
            });
        }

        public Model.clsZipFile getSeriesBankDetails()
        {
            return Channel.getSeriesBankDetails();
        }

        public void getSeriesBankDetailsAsync(object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Model.clsZipFile mResult = null;
                try
                {
                     ImportService _ImportClient;
                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getSeriesBankDetails();
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                       mResult = _ImportClient.getSeriesBankDetails();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getSeriesBankDetailsCompleted != null)
                         getSeriesBankDetailsCompleted(this, new getSeriesBankDetailsCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getExtBankFileInterface(out Model.clsZipFile vFileDetail, string tcFilename, string tcSeries, string tcBankcode, string tcExchange, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, int tnAngleselection, int tnIgnoreThirdpartychq, string tcFiletype, string tcBanktype, int tnProductcode, string tcFiletoimport, string tcMainFilename, int tnAccountnumberpluscode, int tnPurpose)
        {
            return Channel.getExtBankFileInterface(out vFileDetail, tcFilename, tcSeries, tcBankcode, tcExchange, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tnAngleselection, tnIgnoreThirdpartychq, tcFiletype, tcBanktype, tnProductcode, tcFiletoimport, tcMainFilename, tnAccountnumberpluscode, tnPurpose);
        }

        public void getExtBankFileInterfaceAsync(string tcFilename, string tcSeries, string tcBankcode, string tcExchange, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, int tnAngleselection, int tnIgnoreThirdpartychq, string tcFiletype, string tcBanktype, int tnProductcode, string tcFiletoimport, string tcMainFilename, int tnAccountnumberpluscode, int tnPurpose, object userState = null)
        {
            Exception _Exception = null;
                 System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail =null;
                try
                {
                     ImportService _ImportClient;

                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getExtBankFileInterface(tcFilename, tcSeries, tcBankcode, tcExchange, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tnAngleselection, tnIgnoreThirdpartychq, tcFiletype, tcBanktype, tnProductcode, tcFiletoimport, ref vFileDetail, tcMainFilename, tnAccountnumberpluscode, tnPurpose);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getExtBankFileInterface(out vFileDetail, tcFilename, tcSeries, tcBankcode, tcExchange, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tnAngleselection, tnIgnoreThirdpartychq, tcFiletype, tcBanktype, tnProductcode, tcFiletoimport, tcMainFilename, tnAccountnumberpluscode, tnPurpose);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getExtBankFileInterfaceCompleted != null)
                         getExtBankFileInterfaceCompleted(this, new getExtBankFileInterfaceCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getBenInformation(out Model.clsZipFile vFileDetail, DateTime tdBenStkDate, int tnAngleSelection, string tcFiletoimport, int tnBenexchange, string tcFirmfilter, string vOptionType, string tcExchange)
        {
            return Channel.getBenInformation(out vFileDetail, tdBenStkDate, tnAngleSelection, tcFiletoimport, tnBenexchange, tcFirmfilter, vOptionType, tcExchange);
        }

        public void getBenInformationAsync(DateTime tdBenStkDate, int tnAngleSelection, string tcFiletoimport, int tnBenexchange, string tcFirmfilter, string vOptionType, string tcExchange, object userState = null)
        {
            Exception _Exception = null;
                 System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail =null;
                try
                {
                     ImportService _ImportClient;

                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getBenInformation(tdBenStkDate, tnAngleSelection, tcFiletoimport, tnBenexchange, tcFirmfilter, vOptionType, tcExchange, ref vFileDetail);
                    else
                    {
                        _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getBenInformation(out vFileDetail, tdBenStkDate, tnAngleSelection, tcFiletoimport, tnBenexchange, tcFirmfilter, vOptionType, tcExchange);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getBenInformationCompleted != null)
                         getBenInformationCompleted(this, new getBenInformationCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getFirmMaster()
        {
            return Channel.getFirmMaster();
        }

        public void getFirmMasterAsync(object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                try
                {
                     ImportService _ImportClient;

                    if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getFirmMaster();
                    else
                    {
                           _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getFirmMaster();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getFirmMasterCompleted != null)
                         getFirmMasterCompleted(this, new getFirmMasterCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public List<Model.clsZipFile> getArbitrageClients(int tnAngleSelection, DateTime tdCloseoutdate, string tcFohavingfilter, string tcExchangecode, string tcBooktypecode, int tnSettlement)
        {
            return Channel.getArbitrageClients(tnAngleSelection, tdCloseoutdate, tcFohavingfilter, tcExchangecode, tcBooktypecode, tnSettlement);
        }

        public void getArbitrageClientsAsync(int tnAngleSelection, DateTime tdCloseoutdate, string tcFohavingfilter, string tcExchangecode, string tcBooktypecode, int tnSettlement, object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 List<Model.clsZipFile> mResult = null;
                try
                {
                     ImportService _ImportClient;

                     if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getArbitrageClients(tnAngleSelection, tdCloseoutdate, tcFohavingfilter, tcExchangecode, tcBooktypecode, tnSettlement);
                     else
                     {
                           _ImportClient = ServiceFactory.CreateImportClient();

                         mResult = _ImportClient.getArbitrageClients(tnAngleSelection, tdCloseoutdate, tcFohavingfilter, tcExchangecode, tcBooktypecode, tnSettlement);
                     }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getArbitrageClientsCompleted != null)
                         getArbitrageClientsCompleted(this, new getArbitrageClientsCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public List<Model.clsZipFile> getClearingMembers(int tnSimplymergefile, DateTime tdCloseoutdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcPs03file, string tcPs04file)
        {
            return Channel.getClearingMembers(tnSimplymergefile, tdCloseoutdate, tcExchangecode, tcBooktypecode, tnSettlement, tcPs03file, tcPs04file);
        }

        public void getClearingMembersAsync(int tnSimplymergefile, DateTime tdCloseoutdate, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcPs03file, string tcPs04file, object userState = null)
        {
            Exception _Exception = null;
     System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                List<Model.clsZipFile> mResult = null;
                try
                {
                    ImportService _ImportClient;

                     if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getClearingMembers(tnSimplymergefile, tdCloseoutdate, tcExchangecode, tcBooktypecode, tnSettlement, tcPs03file, tcPs04file);
                     else
                     {
                             _ImportClient = ServiceFactory.CreateImportClient();

                         mResult = _ImportClient.getClearingMembers(tnSimplymergefile, tdCloseoutdate, tcExchangecode, tcBooktypecode, tnSettlement, tcPs03file, tcPs04file);
                     }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getClearingMembersCompleted != null)
                         getClearingMembersCompleted(this, new getClearingMembersCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getFOBanScripExport(out Model.clsZipFile vFileDetail, string tcMarketfile, string tcBannedfile, string tcOperation, DateTime tdTransactiondate)
        {
            return Channel.getFOBanScripExport(out vFileDetail, tcMarketfile, tcBannedfile, tcOperation, tdTransactiondate);
        }

        public void getFOBanScripExportAsync(string tcMarketfile, string tcBannedfile, string tcOperation, DateTime tdTransactiondate, object userState = null)
        {
            Exception _Exception = null;
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 Model.clsZipFile vFileDetail=null;
                try
                {
                     ImportService _ImportClient;

                      if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).getFOBanScripExport(tcMarketfile, tcBannedfile, tcOperation, tdTransactiondate, ref vFileDetail);
                      else
                      {
                              _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.getFOBanScripExport(out vFileDetail, tcMarketfile, tcBannedfile, tcOperation, tdTransactiondate);
                      }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getFOBanScripExportCompleted != null)
                         getFOBanScripExportCompleted(this, new getFOBanScripExportCompletedEventArgs(
                         new object[] { mResult, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile Omnenowderivativesbanned(out string tcBannedscrips, out string tcUnbannedscrips, out Model.clsZipFile vFileDetail, string tcMarketfile, string tcBannedfile, string tcOperation, DateTime tdTransactiondate, bool tlOmnesysfile, string tcExchangecode)
        {
            return Channel.Omnenowderivativesbanned(out  tcBannedscrips, out tcUnbannedscrips, out vFileDetail, tcMarketfile, tcBannedfile, tcOperation, tdTransactiondate, tlOmnesysfile, tcExchangecode);
        }

        public void OmnenowderivativesbannedAsync(string tcMarketfile, string tcBannedfile, string tcOperation, DateTime tdTransactiondate, bool tlOmnesysfile, string tcExchangecode, object userState = null)
        {
            Exception _Exception = null;
             System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                 Model.clsZipFile mResult = null;
                 string tcBannedscrips = string.Empty;
                 string tcUnbannedscrips = string.Empty;
                 Model.clsZipFile vFileDetail=null;
                try
                {
                     ImportService _ImportClient;

                     if (TwoTier)
                        mResult = new BLL.bllImportHairCut(CurrentUserObj).Omnenowderivativesbanned(tcMarketfile, tcBannedfile, tcOperation, ref tcBannedscrips, tdTransactiondate, ref tcUnbannedscrips, tlOmnesysfile, tcExchangecode, ref vFileDetail);
                    else
                    {
                          _ImportClient = ServiceFactory.CreateImportClient();

                        mResult = _ImportClient.Omnenowderivativesbanned(out tcBannedscrips, out tcUnbannedscrips, out vFileDetail, tcMarketfile, tcBannedfile, tcOperation, tdTransactiondate, tlOmnesysfile, tcExchangecode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (OmnenowderivativesbannedCompleted != null)
                         OmnenowderivativesbannedCompleted(this, new OmnenowderivativesbannedCompletedEventArgs(
                         new object[] { mResult, tcBannedscrips, tcUnbannedscrips, vFileDetail }, _Exception, false, userState));
                 }));
            });
        }

        public Model.clsZipFile getImportEKYC(Model.getEKYCImport vgetEKYCImport, string tcModified, string tcCalledFrom)
        {
            return Channel.getImportEKYC(vgetEKYCImport, tcModified, tcCalledFrom);
        }

        public void getImportEKYCAsync(Model.getEKYCImport vgetEKYCImport, string tcModified, string tcCalledFrom, object userState = null)
        {
            Exception _Exception = null;
            Model.clsZipFile mResult = null;

            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                try
                {
                     ImportService _ImportClient;

                     if (TwoTier)
                         mResult = new BLL.bllImportHairCut(CurrentUserObj).getImportEKYC(vgetEKYCImport, tcModified, tcCalledFrom);
                     else
                     {
                        _ImportClient = ServiceFactory.CreateImportClient();
                        mResult = _ImportClient.getImportEKYC(vgetEKYCImport, tcModified, tcCalledFrom);
                     }
                }
                catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (getImportEKYCCompleted != null)
                         getImportEKYCCompleted(this, new getImportEKYCCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }

        public List<string> GetRolesDetails(string AddRole, string EditRole, string DeleteRole)
        {
            return Channel.GetRolesDetails(AddRole, EditRole, DeleteRole);
        }
        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null)
        {
            Exception _Exception = null;

             System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                List<string> mResult = new List<string>();
                try
                {
                    ImportService _ImportClient;

                     if (TwoTier)
                         mResult= new BLL.bllLDClassLibrary(CurrentUserObj).GetRolesDetails(AddRole, EditRole, DeleteRole);
                     else
                     {
                             _ImportClient = ServiceFactory.CreateImportClient();
                             mResult = _ImportClient.GetRolesDetails(AddRole, EditRole, DeleteRole);
                     }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                     if (GetRolesDetailsCompleted != null)
                         GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(
                         new object[] { mResult }, _Exception, false, userState));
                 }));
            });
        }
    }
}
