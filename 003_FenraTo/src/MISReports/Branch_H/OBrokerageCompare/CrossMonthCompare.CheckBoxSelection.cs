/*
 * Turns the current state of the screen's filter controls into paired fields. Each pair is an
 * "entire" flag, set to 1 with an empty filter when everything applies, or to 0 with the selected
 * codes or text. Exchange and zone count as entire when every listed item is selected. Product,
 * branch, zone and region fall back to entire when their control is disabled. Any exception is
 * shown to the user through MessageHelper.
 */
#region Using Directives
using AppControls;
using DevExpress.Xpf.Editors;
	using System;
	using System.Collections.Generic;
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Media.Animation;
	using System.ServiceModel;
	using System.ServiceModel.Description;
	using System.Collections;
	using System.Resources;
	using FenraTo.MISReports;
using Model;
    using DevExpress.Data;
	#endregion

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    /// <summary>
    /// Interaction logic for CrossMonthCompare.xaml
    /// </summary>
	public partial class CrossMonthCompare : BaseControl, IBaseControl
	{
        public void CheckBoxSelection()
        {
			try
			{
				if (chkEntireExch.IsChecked == true)
				{
					tnEntireexchange = 1;
					tcExchangeCode = String.Empty;
				}
				else
				{
					// ItemsSource is cast to IList<getExchangemaster>, and selecting every item
					// has the same effect as ticking the entire-exchange box, e.g. 5 of 5 selected
					// gives flag 1 and an empty code.
					int exchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
					int selectedexchcount = cbcExchange.SelectedItems.Count;

					if (exchCount == selectedexchcount)
					{
						tnEntireexchange = 1;
						tcExchangeCode = String.Empty;
					}
					else
					{
						tnEntireexchange = 0;
						tcExchangeCode = cbcExchange.Text;
					}
				}

				if (chkBookType.IsChecked == true)
				{
					tnEntirebooktype = 1;
					tcBooktypecode = String.Empty;
				}
				else
				{
					tnEntirebooktype = 0;
					BookTypeSelected = String.Empty;
					lcBooktypeSel = String.Empty;
					// Builds a comma-joined list of GroupCode values and trims the trailing comma
					// below, e.g. A and B give "A,B". With nothing selected the code stays empty
					// while the flag is still 0.
					for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
					{
						string bookCode = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
						BookTypeSelected = BookTypeSelected + bookCode + ",";
					}
					if (BookTypeSelected.Length > 0)
					{
						lcBooktypeSel = BookTypeSelected.Substring(0, BookTypeSelected.Length - 1);
					}
					tcBooktypecode = lcBooktypeSel;
				}

				if (cbcProdCat.IsEnabled == false)
				{
					lnEntireProduct = 1;
					lcProductFilter = string.Empty;
				}
				else if (cbcProdCat.IsEnabled == true)
				{
					SelectedText = string.Empty;
					lcProductSel = string.Empty;
					lnEntireProduct = 0;
					for (int i = 0; i <= cbcProdCat.SelectedItems.Count - 1; i++)
					{
						// These two option types send bare product codes, and any other type sends
						// code-hyphen-description pairs.
						if (OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847")
						{                            
                            int Productcode = ((GetProductMaster)cbcProdCat.SelectedItems[i]).NPRODUCTCODE;
							SelectedText = SelectedText + Productcode + ",";                            
                        }
						else
						{							
                            string Productsel = ((GetProductMaster)cbcProdCat.SelectedItems[i]).NPRODUCTCODE + "-" + ((GetProductMaster)cbcProdCat.SelectedItems[i]).CPRODUCTDESCRIPTION;
                            SelectedText = SelectedText + Productsel + ",";
                        }
					}
					if (SelectedText.Length > 0)
					{
						lcProductSel = SelectedText.Substring(0, SelectedText.Length - 1);
					}
					lcProductFilter = lcProductSel;
				}

				if (leBranch.IsEnabled == true)
				{
					lnEntireBranch = 0;
					lcBranchFilter = leBranch.Text;
				}
				else
				{
					lnEntireBranch = 1;
					lcBranchFilter = "";

				}

				if (cbcZone.IsEnabled == true)
				{
					// Uses the same rule as exchange: 3 of 3 zones selected means entire zone with
					// an empty filter.
					int zoneCount = ((IList<GetZonalMaster>)cbcZone.ItemsSource).Count;
					int selectedzonecount = cbcZone.SelectedItems.Count;

					if (zoneCount == selectedzonecount)
					{
                        lnEntireZone = 1;
                        lcZoneFilter = "";
                    }
					else
					{
                        lnEntireZone = 0;
                        lcZoneFilter = cbcZone.Text;
                    }
				}
				else
				{					
					lnEntireZone = 1;
					lcZoneFilter = "";
				}

				if (leRegion.IsEnabled == true)
				{
					lnEntireRegion = 0;
					lcRegionFilter = leRegion.Text;
				}
				else
				{
					lnEntireRegion = 1;
					lcRegionFilter = "";

				}

				// Each checkbox maps to 1 only when ticked, so unchecked or indeterminate gives 0.
				if (chkOption.IsChecked == true)
				{
					lnstkprice = 1;
				}
				else
				{
					lnstkprice = 0;
				}
				if (chkPY.IsChecked == true)
				{
					lnpreviousyear = 1;
				}
				else
				{
					lnpreviousyear = 0;
				}

				// Matching the current company's firm number clears the ignore flag. Any other
				// firm text, including empty, sets it to 1.
				if (cbcFirm.Text == CurrentCompany.Firmnumber)
				{
					tnIgnorefirmnumber = 0;
				}
				else
				{
					tnIgnorefirmnumber = 1;
				}

				// The firm filter takes the box text whichever way the ignore flag was set.
				lcFirmFilter = cbcFirm.Text;
			}
			catch (Exception ex)
            {
				MessageHelper.Show(ex.Message);
			}
		}
	}
}
