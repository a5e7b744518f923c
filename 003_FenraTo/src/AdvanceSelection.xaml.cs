/*
 * Collects a report's zone, region, branch and firm filters in a window and passes them to its
 * owner through public fields and the SelectedValue event. FillDetails loads all four lists in one
 * asynchronous service call, binds them to the editors and keeps the zone, region and branch lists
 * in fields that the selection and check-box handlers pass to DataSelection to narrow the
 * dependent lists. Each "Entire" check box disables its editor and makes the confirm handler set
 * the matching ln flag to 1 with an empty filter. Otherwise the flag is 0 and the filter takes the
 * editor's text. ChangeThemeColor recolours named borders and editors whenever the application
 * theme changes.
 */
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using AppControls;
using FenraTo.MISReportProxy;
using Model;
using MessageHelper = AppControls.MessageHelper;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for AdvanceSelection.xaml
    /// </summary>
    public partial class AdvanceSelection : DXWindow
    {
        #region CR340
        /// <summary>
        /// Full region, branch and zone lists from the last FillDetails result. They are null until
        /// the service call completes, and DataSelection filters them to cascade zone to region to
        /// branch.
        /// </summary>
        List<GetRegionMaster> _Regioncode;
        List<GetBranchMaster> _Branchcode;
        List<GetZonalMaster> _ZonalMaster;
        #endregion

        #region CR328
        /// <summary>
        /// Product and exchange lists. Nothing in this class fills or reads them.
        /// </summary>
        public List<GetProductMaster> _ProductMaster;
        public List<getExchangemaster> _ExchangMaster;
        #endregion CR 328

        #region Event.
        /// <summary>
        /// Raised by the confirm button once validation passes; handlers read the ln and lc fields
        /// from the sender at that point.
        /// </summary>
        public event System.EventHandler SelectedValue;
        #endregion
        /// <summary>
        /// Reseted for Default.
        /// </summary>
        #region
        public int lnEntireZone = 0;
        /// <summary>
        /// Each ln flag is 1 when the matching "Entire" check box was ticked at confirm, and its lc
        /// filter is then empty; otherwise the flag is 0 and the filter holds the editor's display
        /// text.
        /// </summary>
        public string lcZoneFilter = "";

        public int lnIgnoreFirmNumber = 0;
        public string lcFirmFilter = "";

        public int lnEntireRegion = 0;
        public string lcRegionFilter = "";

        public int lnEntireBranch = 0;
        public string lcBranchFilter = "";
        #endregion
        #region cr328
        /// <summary>
        /// Product and exchange editors declared as public fields; this class never assigns or uses
        /// them.
        /// </summary>
        public DevExpress.Xpf.Editors.ComboBoxEdit cbcProduct;
        public DevExpress.Xpf.Editors.ComboBoxEdit cbcExchange;
        #endregion
        #region Class Constructor
        #region CR340

        public AdvanceSelection()
        {
            try
            {
                InitializeComponent();

                // Repaints the window on each theme switch, and once here so the first display
                // already matches the current theme.
                ThemeManager.ApplicationThemeChanged += ThemeManager_ApplicationThemeChanged;
                ChangeThemeColor();

                // Starts the asynchronous load; the lists are not yet filled when the constructor
                // returns.
                FillDetails();
                #region cr 340
                // The zone selection handler stays detached until the FillDetails callback
                // attaches it after the lists are filled, so it does not run against the
                // still-null region and branch fields.
                cbcZone.SelectedIndexChanged -= cbcZone_SelectedIndexChanged;
                #endregion
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #endregion

        #region button events.
        /// <summary>
        /// Button Click Event
        /// </summary>
        private void btnSrchClientCnfm_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {

                string pcpValue = "";
                // Only the first enabled, empty editor is reported, in the order zone, region,
                // branch, firm. A disabled editor (its "Entire" box ticked) is never required.
                if (this.cbcZone.Text == "" && this.cbcZone.IsEnabled == true)
                {
                    pcpValue = "Zone";
                }
                else if (this.leRegion.Text == "" && this.leRegion.IsEnabled == true)
                {
                    pcpValue = "Region";
                }
                else if (this.leBranch.Text == "" && this.leBranch.IsEnabled == true)
                {
                    pcpValue = "Branch";
                }
                else if (this.cbcFirm.Text == "" && this.cbcFirm.IsEnabled == true)
                {
                    pcpValue = "Firm";
                }
                if (pcpValue != "")
                {
                    MessageHelper.Show("Please Select " + pcpValue);
                    return;

                }


                #region cr340
                if (chkZone.IsChecked == true)
                {
                    lnEntireZone = 1;
                    lcZoneFilter = "";
                }
                else if (chkZone.IsChecked == false)
                {
                    // Picking every zone one by one is refused so that "all zones" is always sent
                    // as lnEntireZone = 1. For example, with 5 zones and 5 selected, the message
                    // is shown and no event is raised.
                    int cnZonecnt = ((IList<GetZonalMaster>)this.cbcZone.ItemsSource).Count;
                    int cnZoneselectedcnt = this.cbcZone.SelectedItems.Count;
                    if (cnZonecnt == cnZoneselectedcnt)
                    {
                        MessageHelper.Show("Select All Zone Click on Entire Zone");
                        return;
                    }
                    else
                    {
                        lnEntireZone = 0;
                        // Text holds the multi-select editor's display text for the chosen zones;
                        // the event handler receives it as it stands.
                        lcZoneFilter = this.cbcZone.Text;
                    }
                }

                #endregion

                if (chkRegion.IsChecked == true)
                {
                    lnEntireRegion = 1;
                    lcRegionFilter = "";
                }
                else if (chkRegion.IsChecked == false)
                {
                    lnEntireRegion = 0;
                    lcRegionFilter = this.leRegion.Text;
                }
                if (chkBranch.IsChecked == true)
                {
                    lnEntireBranch = 1;
                    lcBranchFilter = "";
                }
                else if (chkBranch.IsChecked == false)
                {
                    lnEntireBranch = 0;
                    lcBranchFilter = this.leBranch.Text;
                }
                if (chkCompany.IsChecked == true)
                {
                    lnIgnoreFirmNumber = 1;
                    lcFirmFilter = "";
                }
                else if (chkCompany.IsChecked == false)
                {
                    #region cr340
                    // Same rule as for zones: selecting every firm individually is rejected in
                    // favour of the Entire check box.
                    int cnFirmcnt = ((IList<GetFirmMaster>)this.cbcFirm.ItemsSource).Count;
                    int cnFirmselectedcnt = this.cbcFirm.SelectedItems.Count;
                    if (cnFirmcnt == cnFirmselectedcnt)
                    {
                        MessageHelper.Show("Select All Firm Click on Entire Firm");
                        return;
                    }
                    else
                    {
                        lnIgnoreFirmNumber = 0;
                        lcFirmFilter = this.cbcFirm.Text;
                    }
                    #endregion
                }
                // Reached only after all checks pass. The window stays open, and its owner reads
                // the filters from the event.
                SelectedValue(this, new System.EventArgs());
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void btnSrchClientCncl_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // Reloads the lists so the next opening starts from the defaults, then hides
                // rather than closes, so the same instance can be shown again.
                FillDetails();

                this.Hide();
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region combobox events.
        private void cbcZone_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {

                // Space toggles the zone popup, so the list can be opened and closed from the
                // keyboard.
                if (e.Key == Key.Space)
                {
                    if (cbcZone.IsPopupOpen == true)
                    {
                        cbcZone.ClosePopup();
                    }
                    else
                    {
                        cbcZone.ShowPopup();

                    }

                }
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void leRegion_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (leRegion.IsPopupOpen == true)
                    {
                        leRegion.ShowPopup();
                    }
                    else
                    {
                        leRegion.ClosePopup();
                    }

                }
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (leBranch.IsPopupOpen == true)
                    {
                        leBranch.ShowPopup();
                    }
                    else
                    {
                        leBranch.ClosePopup();
                    }

                }
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void cbcFirm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {

                // Space toggles the firm popup the same way as the zone editor.
                if (e.Key == Key.Space)
                {
                    if (cbcFirm.IsPopupOpen == true)
                    {
                        cbcFirm.ClosePopup();
                    }
                    else
                    {
                        cbcFirm.ShowPopup();
                    }

                }

            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region popupcloseevent.
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            try
            {
                // DataSelection gets both dependent editors and the zone editor so it can narrow
                // the region and branch lists to the zones chosen when the popup closes.
                DataSelection.cbcZone_PopupClosed(sender, e, this.leRegion, this.leBranch, this.cbcZone);

            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }

        }
        #endregion
        #region selectionchanged
        public void cbcFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        //CR340
        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {

                // Passes the cached full lists rather than the editors' current items, so the
                // narrowing starts each time from every region and branch. An exception puts focus
                // back on the zone editor.
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);

            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
                cbcZone.Focus();
            };
        }
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Narrows the branch list to the chosen regions, using the full cached branch and
                // region lists.
                DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);

            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Passes the branch and region editors with the full branch list.
                DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region Checked and Unchecked event.
        /// <summary>
        /// Ticking "Entire firm" disables the editor and selects every firm, so the editor shows
        /// everything while lnIgnoreFirmNumber will be set to 1.
        /// </summary>
        private void chkCompany_Checked(object sender, RoutedEventArgs e)
        {
            if (chkCompany.IsChecked == true)
            {
                cbcFirm.IsEnabled = false;
                cbcFirm.SelectAllItems();

            }
        }
        private void chkCompany_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
            // Unticking goes back to only the first firm, not to the company's own firm chosen in
            // FillDetails.
            cbcFirm.SelectedIndex = 0;

        }
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
        }
        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = true;
        }
        //CR340
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Resets the zone editor to its first item while the Entire box is ticked.
                for (int i = 0; i <= this.cbcZone.SelectedItems.Count - 1; i++)
                {
                    this.cbcZone.SelectedIndex = 0;
                    ;

                }

                // Restores the complete region and branch lists that earlier zone narrowing may
                // have replaced, and shows the first code of each. First throws if a list is
                // empty, and the catch below reports it.
                this.leRegion.ItemsSource = _Regioncode;
                this.leRegion.Text = _Regioncode.First().CROCODE;

                this.leBranch.ItemsSource = _Branchcode;
                this.leBranch.Text = _Branchcode.First().BRANCHCODE;
                cbcZone.IsEnabled = false;
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            this.cbcZone.IsEnabled = true;
        }

        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                object Itemsource = leRegion.ItemsSource;
                // ToString is called on the region editor's items; if there are none, the
                // exception goes to the catch and the editor is not disabled.
                if (!string.IsNullOrWhiteSpace(Itemsource.ToString()))
                {
                    List<GetBranchMaster> d = new List<GetBranchMaster>();
                    // Builds the branch list from every region currently listed, not from the
                    // selected ones, and clears each region's NSelect mark. For example, regions
                    // R1 with 2 branches and R2 with 3 give a 5-branch list in R1, R2 order, with
                    // R1's first branch shown.
                    foreach (GetRegionMaster item in Itemsource as IEnumerable<GetRegionMaster>)
                    {
                        item.NSelect = false;
                        d.AddRange(_Branchcode.Where(obj => obj.CROCODE == item.CROCODE).ToList());
                        leBranch.ItemsSource = d.ToList();
                        if (d.Count > 0)
                        {
                            leBranch.Text = d.First().BRANCHCODE;
                        }

                    }
                }
                this.leRegion.IsEnabled = false;
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }

        }
        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            this.leRegion.IsEnabled = true;
        }

        #endregion

        #region wcf method.
        /// <summary>
        /// Disables the zone, region and branch editors until the service replies, then fills all
        /// four editors. Called by the constructor and by the cancel button.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                this.cbcZone.IsEnabled = false;
                this.leRegion.IsEnabled = false;
                this.leBranch.IsEnabled = false;
                // The reply arrives through the Completed event, which is subscribed before the
                // Async call so that no result is missed.
                MISReportsServiceClient lServiceClient = ServiceFactory.CreateMISReportsClient();
                lServiceClient.getAdvanceSelectionCompleted += ((src, e1) =>
                {

                    List<ListContainer> _lstContainer = null;
                    // Both DeCompressor calls must succeed before any list is bound; on failure
                    // the editors keep their previous items.
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        if (DeCompressor.Execute(e1.Result, e1.Error, out _lstContainer))
                        {
                            // Index 0 of the reply holds firms; 1, 2 and 3 hold branches, regions
                            // and zones, as read below.
                            this.cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(_lstContainer[0].ListItem, "");

                            cbcFirm.DisplayMember = "CUSERFIRMCODE";
                            cbcFirm.ValueMember = "CFIRMNAME";

                            #region CR328
                            //Find Firm
                            List<GetFirmMaster> _FirmMaster = (List<GetFirmMaster>)this.cbcFirm.ItemsSource;
                            int fcount = this.cbcFirm.Items.Count;
                            // Preselects the firm whose code equals the current company's number;
                            // if several match, the last one is kept, and with no match the
                            // selection is left unchanged.
                            for (int i = 0; i <= _FirmMaster.Count - 1; i++)
                            {
                                if (_FirmMaster[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                                {
                                    this.cbcFirm.SelectedIndex = i;
                                }
                            }
                            #endregion CR328
                            #region CR340
                            // Each list is read twice: once for the editor and once for the field
                            // that DataSelection and the check handlers use as the full list.
                            this.cbcZone.ItemsSource = DeCompressor.Execute<List<GetZonalMaster>>(_lstContainer[3].ListItem, "");
                            _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(_lstContainer[3].ListItem, "");
                            this.cbcZone.DisplayMember = "CZOCODE";
                            this.cbcZone.ValueMember = "CZONAME";
                            // All zones start selected, so the region and branch lists are
                            // unfiltered at first.
                            this.cbcZone.SelectedIndex = 0;
                            this.cbcZone.SelectAllItems();

                            this.leRegion.ItemsSource = DeCompressor.Execute<List<GetRegionMaster>>(_lstContainer[2].ListItem, "");
                            _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(_lstContainer[2].ListItem, "");
                            // FirstOrDefault returns null on an empty list, so .CROCODE throws
                            // there and the catch reports it.
                            this.leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;

                            this.leBranch.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(_lstContainer[1].ListItem, "");
                            _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(_lstContainer[1].ListItem, "");
                            this.leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                            #endregion

                        }
                    }
                    // Runs whether or not the load succeeded, re-enabling each editor unless its
                    // "Entire" box is ticked.
                    this.cbcZone.IsEnabled = chkZone.IsChecked != true;
                    this.leRegion.IsEnabled = chkRegion.IsChecked != true;
                    this.leBranch.IsEnabled = chkBranch.IsChecked != true;
                    // Handlers are attached only now, after the lists are bound, so the selections
                    // made while loading do not trigger them.
                    this.cbcFirm.SelectedIndexChanged += this.cbcFirm_SelectedIndexChanged;
                    #region cr340
                    this.cbcZone.SelectedIndexChanged += cbcZone_SelectedIndexChanged;
                    this.cbcZone.PopupClosed += this.cbcZone_PopupClosed;
                    #endregion
                });
                // The reply is raised on the calling context, which allows the callback to set the
                // editors directly.
                lServiceClient.getAdvanceSelectionAsync(null);
            }
            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        #region Theme change.
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            ChangeThemeColor();
        }
        public void ChangeThemeColor()
        {
            try
            {
                // The defaults apply to any theme not named below; each branch replaces only the
                // brushes it lists.
                SolidColorBrush outcolor = (SolidColorBrush)this.TryFindResource("ThmBkGrndNrml");
                SolidColorBrush fragground = (SolidColorBrush)this.TryFindResource("ThmFrGrndNrml");
                SolidColorBrush incolor = (SolidColorBrush)this.TryFindResource("ThmMetroPolis");
                // Theme names are compared as exact strings.
                if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                {
                    outcolor = (SolidColorBrush)this.TryFindResource("ThmMetroOrange");
                    incolor = (SolidColorBrush)this.TryFindResource("ThmMetroPolis");
                    fragground = (SolidColorBrush)this.TryFindResource("ThmBkGrndNrml");
                }
                else if (ThemeManager.ApplicationThemeName == "Office2010Black")
                {
                    incolor = (SolidColorBrush)this.TryFindResource("Thm2010Black");
                }
                else if (ThemeManager.ApplicationThemeName == "DeepBlue")
                {
                    outcolor = (SolidColorBrush)this.TryFindResource("ThmFrGrndNrml");
                    incolor = (SolidColorBrush)this.TryFindResource("ThmDeepBlue");
                }

                else if (ThemeManager.ApplicationThemeName == "LightGray" || ThemeManager.ApplicationThemeName == "Office2007Blue" || ThemeManager.ApplicationThemeName == "Office2007Black" || ThemeManager.ApplicationThemeName == "MetropolisLight" || ThemeManager.ApplicationThemeName == "Office2007Silver" || ThemeManager.ApplicationThemeName == "VS2010")
                {
                    outcolor = (SolidColorBrush)this.TryFindResource("ThmFrGrndNrml");
                    incolor = (SolidColorBrush)this.TryFindResource("ThmBkGrndNrml");
                }
                else if (ThemeManager.ApplicationThemeName == "Seven")
                {
                    outcolor = (SolidColorBrush)this.TryFindResource("ThmSeven");
                    incolor = (SolidColorBrush)this.TryFindResource("ThmSeven");
                }
                else if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                {
                    outcolor = (SolidColorBrush)this.TryFindResource("ThmMetroOrange");
                    incolor = (SolidColorBrush)this.TryFindResource("ThmMetroPolis");
                    fragground = (SolidColorBrush)this.TryFindResource("ThmBkGrndNrml");
                }


                // Border brushes are chosen by name prefix: "Out" takes the outer brush and "Inr"
                // the inner brush. An unnamed Border, or one whose name is shorter than the three
                // characters Substring reads, is skipped.
                foreach (var x in this.GetChildren<System.Windows.Controls.Border>(this.lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(x.Name) || x.Name.Length < 3)
                        continue;

                    if (x.Name.Substring(0, 3) == "Out")
                    {
                        x.BorderBrush = outcolor;
                    }
                    else if (x.Name.Substring(0, 3) == "Inr")
                    {
                        x.BorderBrush = incolor;
                    }
                }


                // Only combo editors whose names begin with "cbc" take the foreground brush.
                foreach (var implicitStyle in this.GetChildren<DevExpress.Xpf.Editors.ComboBoxEdit>(this.lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(implicitStyle.Name) || implicitStyle.Name.Length < 3)
                        continue;

                    if (implicitStyle.Name.Substring(0, 3) == "cbc")
                    {
                        implicitStyle.Foreground = fragground;
                    }

                }
                // Check boxes named with a "chk" prefix take the same foreground brush.
                foreach (var implicitStyle in this.GetChildren<DevExpress.Xpf.Editors.CheckEdit>(this.lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(implicitStyle.Name) || implicitStyle.Name.Length < 3)
                        continue;

                    if (implicitStyle.Name.Substring(0, 3) == "chk")
                    {
                        implicitStyle.Foreground = fragground;
                    }

                }
                // Layout items named with an "lbl" prefix, which serve as labels, take the
                // foreground brush too.
                foreach (var implicitStyle in this.GetChildren<DevExpress.Xpf.LayoutControl.LayoutItem>(this.lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(implicitStyle.Name) || implicitStyle.Name.Length < 3)
                        continue;

                    if (implicitStyle.Name.Substring(0, 3) == "lbl")
                    {
                        implicitStyle.Foreground = fragground;
                    }

                }
            }

            catch (System.Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Walks the visual tree below d depth-first, yielding each match before its own
        /// descendants. It is lazy, so the tree is read while the caller loops, and it needs a
        /// laid-out tree to find anything.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int _childcount = VisualTreeHelper.GetChildrenCount(d);
            for (int _n = 0; _n < _childcount; ++_n)
            {

                DependencyObject _child = VisualTreeHelper.GetChild(d, _n);
                if (_child is T)
                {
                    yield return (T)_child;
                }
                // Recurses into every child, including ones that match, so nested elements of the
                // same type are found too.
                foreach (T _grandchild in GetChildren<T>(_child))
                {
                    yield return _grandchild;
                }

            }
        }
        #endregion

    }

}
