/*
 * Sends report-layout requests to an add-on service through one AddonServiceClient that each
 * method creates on first use and all three then reuse. GetFormDefaultParam returns the service's
 * bytes and lets any exception reach its caller. SaveDefSetting and DeleteeDefSetting both pass a
 * Helper.setLayout payload to the service's SaveDefSetting and show the reply, or the exception
 * message, through MessageHelper instead of throwing.
 */
using FenraTo.AddonProxy;
using System;

namespace FenraTo
{
    public class CommonAsyncMethods
    {
        AddonServiceClient _AddonServiceProxy = null;

        public CommonAsyncMethods()
        {
        }

        public byte[] GetFormDefaultParam(string cOptionName, int nReportCode)
        {
            if (_AddonServiceProxy == null)
                _AddonServiceProxy = ServiceFactory.CreateAddonServiceClient();

            return _AddonServiceProxy.GetFormDefaultParam(cOptionName, nReportCode);
        }

        public void SaveDefSetting(string ReportName,byte[] LayoutStream)
        {
            try
            {
                if (_AddonServiceProxy == null)
                    _AddonServiceProxy = ServiceFactory.CreateAddonServiceClient();



                string result = _AddonServiceProxy.SaveDefSetting(Helper.setLayout("AS", 1, ReportName, "S", LayoutStream));
                AppControls.MessageHelper.Show(result);
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);

            }

        }
        public void DeleteeDefSetting(string ReportName)
        {
            try
            {
                // Deletion sends null for the layout bytes and "D" where saving sends "S".
                byte[] LayoutStream = null;

                if (_AddonServiceProxy == null)
                    _AddonServiceProxy = ServiceFactory.CreateAddonServiceClient();
                string result = _AddonServiceProxy.SaveDefSetting(Helper.setLayout("AS", 1, ReportName, "D", LayoutStream));
                AppControls.MessageHelper.Show(result);
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);

            }

        }



    }
}
