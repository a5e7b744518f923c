/*
 * Runs the manual position request on a thread-pool task and reports its main result and second
 * file back through ManualpositionCompleted on the WPF dispatcher.
 */
namespace FenraTo.AddonProxy {
    
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        
        /// <summary>
        /// Unlike the synchronous Manualposition, this method has no toGridVal parameter, and
        /// tnIgnoreSebimtf comes last before userState; the second file arrives in the event
        /// instead. Arguments are forwarded by position, so their order must keep matching both the
        /// business method and the service contract.
        /// </summary>
        public void ManualpositionAsync(string tcDatacriteria, string tcFirmfilter, System.DateTime tdPoadate, string tcFirstexfile, string tcSecondexfile, string tcExportdatafor, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreprovider, int tnPersonalhaircut, int tnIncludemarginstock, int tnIgnoreSebimtfmarginstock, int tnClearstocksfornonpoa, int tnAboveage, string tcExchangecode, string tcBooktypecode, string tcExchangeoperation, int tnDealermaster, int tnDealerfrontcode, int tnIgnoreofferforbuy, int tnIgnoreSebimtf, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Both outputs are locals of this task and start as null, so overlapping calls do
                // not share them.
                Model.clsZipFile toGridVal = default(Model.clsZipFile);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier true runs bllService1 in process under CurrentUserObj; otherwise a
                    // newly created service client makes the call. Both take toGridVal as an out
                    // argument second to last.
                    if (TwoTier)
                        mResult = new BLL.bllService1(CurrentUserObj).Manualposition(tcDatacriteria, tcFirmfilter, tdPoadate, tcFirstexfile, tcSecondexfile, tcExportdatafor, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnIpaddress, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnNriclearstocks, tnIgnorePoabenefitflag, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIgnoreSebimtfmarginstock, tnClearstocksfornonpoa, tnAboveage, tcExchangecode, tcBooktypecode, tcExchangeoperation, tnDealermaster, tnDealerfrontcode, tnIgnoreofferforbuy, out toGridVal, tnIgnoreSebimtf);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().Manualposition(tcDatacriteria, tcFirmfilter, tdPoadate, tcFirstexfile, tcSecondexfile, tcExportdatafor, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnIpaddress, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnNriclearstocks, tnIgnorePoabenefitflag, tnIgnoreprovider, tnPersonalhaircut, tnIncludemarginstock, tnIgnoreSebimtfmarginstock, tnClearstocksfornonpoa, tnAboveage, tcExchangecode, tcBooktypecode, tcExchangeoperation, tnDealermaster, tnDealerfrontcode, tnIgnoreofferforbuy, out toGridVal, tnIgnoreSebimtf);
                }
                catch (System.Exception e) {
                    // The exception is kept for the event instead of being rethrown, and mResult
                    // then stays null.
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results are packed as main result then toGridVal, matching the event args'
                    // indexes. Nothing is raised if no handler is subscribed when the callback
                    // runs.
                    if (this.ManualpositionCompleted != null) {
                        this.ManualpositionCompleted(this, new ManualpositionCompletedEventArgs(new object[] {
                                mResult, toGridVal}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
