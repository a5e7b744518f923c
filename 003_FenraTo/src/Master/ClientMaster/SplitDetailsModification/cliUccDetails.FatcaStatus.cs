/*
 * Handlers for the FATCA part of the UCC details form that act only while CurrCRUDState is
 * "Updated": a status of "Y" unlocks the W8BEN and US-owner checkboxes, any other status locks
 * them, and a chosen country's description is written into NonIndFatcaDetailsContext.
 */
using AppControls;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        private void cbcFatcaStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    // The text comparison is exact, so "y" or any other value makes both
                    // checkboxes read-only.
                    if (cbcFatcaStatus.Text == "Y")
                    {
                        chkW8BEN.IsReadOnly = false;
                        chkSubUSOwner.IsReadOnly = false;
                    }
                    else
                    {
                        chkW8BEN.IsReadOnly = true;
                        chkSubUSOwner.IsReadOnly = true;
                    }
                }
            }
        }

        private void cbcCoutryofRegistration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Updated")
                {
                    DevExpress.Xpf.Grid.LookUp.LookUpEdit lookup = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    // Clearing the lookup leaves the previously stored country unchanged.
                    if (lookup.SelectedItem != null)
                    {
                        // Stores the description, not a code, from the selected CountryLookupSC
                        // row.
                        NonIndFatcaDetailsContext.cCoutryofRegistration = (lookup.SelectedItem as Model.CountryLookupSC).CCOUNTRYDESC;
                    }
                }
            }
        }
    }
}
