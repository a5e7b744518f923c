/*
 * Fills the sequence combo box with four fixed label and code pairs and preselects the first.
 */
using System.Collections.Generic;
using AppControls;
using Model;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class FTDealerMasterExport : BaseControl ,IBaseControl
    {
        private void SetFrequency()
        {
            // A new list replaces any earlier one, so calling this again doesn't duplicate
            // entries.
            lstsequence = new List<tblld>();

            lstsequence.Add(new tblld() { Str1 = "Normal", Str2 = "1" });
            lstsequence.Add(new tblld() { Str1 = "2FA", Str2 = "2" });
            lstsequence.Add(new tblld() { Str1 = "OTP", Str2 = "3" });
            lstsequence.Add(new tblld() { Str1 = "Foreign", Str2 = "4" });

            ccboSequence.ItemsSource = lstsequence;
            // Set after binding so index 0 refers to "Normal" in the new list.
            ccboSequence.SelectedIndex = 0;
        }
    }
}
