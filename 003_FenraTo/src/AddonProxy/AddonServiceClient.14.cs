namespace FenraTo.AddonProxy {
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        
        public void ManualpositionAsync(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock, int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode, string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, int tnIgnoreSebimtf, object userState = null) {
            if ((this.ManualpositionOperationCompleted == null)) {
                this.ManualpositionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnManualpositionOperationCompleted);
            }
            this.InvokeAsync(((System.ServiceModel.ICommunicationObject)(this)), new System.Action(delegate() { 
                    Model.clsZipFile _Result = null;
                    Model.clsZipFile _toGridVal = null;
                    
                    System.Exception _Exception = null;
                        try {
                            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }else
                            {
                                var client = ServiceFactory.CreateAddonServiceClient();
                                _Result = client.Manualposition(tcDatacriteria, 
                                                              tcFirmfilter, 
                                                              tdPoadate, 
                                                              tcFirstexfile, 
                                                              tcSecondexfile, 
                                                              tcExportdatafor,
                                                              tnIgnoresales, 
                                                              tnVarmargin, 
                                                              tnCreditforsalehaircut, 
                                                              tcVersioncontrol, 
                                                              tnDeducttodayqty, 
                                                              tnStocklogic, 
                                                              tnCfshaircut, 
                                                              tnIpaddress, 
                                                              tnLoginFirm, 
                                                              tnSoftwareprovider, 
                                                              tnActiveclients,
                                                              tnNricfs, 
                                                              tnNriclearstocks, 
                                                              tnIgnorePoabenefitflag, 
                                                              tnIgnoreprovider, 
                                                              tnPersonalhaircut, 
                                                              tnIncludemarginstock,
                                                              tnIgnoreSebimtfmarginstock, 
                                                              tnClearstocksfornonpoa, 
                                                              tnAboveage, 
                                                              tcExchangecode, 
                                                              tcBooktypecode, 
                                                              tcExchangeoperation,
                                                              tnDealermaster, 
                                                              tnDealerfrontcode, 
                                                              tnIgnoreofferforbuy, 
                                                              out _toGridVal,
                                                              tnIgnoreSebimtf);
                            }
                        }
                        catch (System.Exception e)
                        {
                            _Exception = e;
                        }
                        System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => 
                        {
                            if (ManualpositionCompleted != null) ManualpositionCompleted(this, new ManualpositionCompletedEventArgs(new object[] { _Result, _toGridVal }, _Exception, false, userState));    
                        }), new object [] {});
                        }), new object[] {});
        }
    }
}
