/*
 * Wraps the leBranch popup editor as a branch picker with a bindable label and width. Callers fill
 * it through ItemsSource, which also keeps the branch list. They choose single or multiple
 * selection through MultipleSelection, which swaps the popup template. When the popup closes, the
 * choice goes to BranchPopupClosedHandler subscribers: the selected item in single mode, or a
 * comma-joined string of checked branch codes in multi mode.
 */
using DevExpress.Xpf.Editors;
using Model;
using AppControls;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;


namespace AppControls
{
    /// <summary>
    /// Interaction logic for LookupEditBranchMaster.xaml
    /// </summary>
    public partial class LookupEditBranchMaster : UserControl
    {
        /// <summary>
        /// The constructor reuses these strings as binding paths, so a registered property name and
        /// its binding path stay in step only while both go through these constants.
        /// </summary>
        public const string PropertyLabel = "LabelLookupEditBranch";
        public const string PropertyWidth = "WidthLookupEditBranch";
        public static readonly DependencyProperty LabelLookupEditBranchProperty = DependencyProperty.Register
            (PropertyLabel, typeof(string), typeof(LookupEditBranchMaster), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthLookupEidtBranchProperty = DependencyProperty.Register
            (PropertyWidth, typeof(string), typeof(LookupEditBranchMaster), new PropertyMetadata(string.Empty));

        public int SelectedIndex {
            get { return this.leBranch.SelectedIndex; }
            set { this.leBranch.SelectedIndex = value; }
        }
        /// <summary>
        /// True installs the popupContentTemplateMultiselect resource as the popup template and
        /// false installs popupContentTemplate. The flag also decides whether ItemsSource
        /// preselects the first row and how the popup close reports the result.
        /// </summary>
        public bool MultipleSelection {
            get { return _MultipleSelection; }
            set {
                if (value) {
                    leBranch.SetValue(PopupBaseEdit.PopupContentTemplateProperty, this.Resources["popupContentTemplateMultiselect"]);
                    _MultipleSelection = true;
                }
                else {
                    leBranch.SetValue(PopupBaseEdit.PopupContentTemplateProperty, this.Resources["popupContentTemplate"]);
                    _MultipleSelection = false;
                }
            }
        }
        public System.Collections.IEnumerable ItemsSource {
            get { return (System.Collections.IEnumerable)this.leBranch.ItemsSource; }
            set {
                this.leBranch.ItemsSource = value;
                // The source must be a List<GetBranchMaster> or null, since this cast throws for
                // any other type. Multi-selection reads the NSelect flags from this kept list.
                branchlist = (List<GetBranchMaster>)leBranch.ItemsSource;
                // Only single mode preselects the first row; in multi mode the result comes from
                // checked rows alone.
                if (!MultipleSelection) {
                    leBranch.SelectedIndex = 0;
                }
            }
        }
        public object SelectedItem {
            get { return this.leBranch.SelectedItem; }
            set { this.leBranch.SelectedItem = value; }
        }
        private bool _MultipleSelection = false;
        private List<GetBranchMaster> branchlist;
        public string LabelLookupEditBranch
        {
            get { return (string)GetValue(LabelLookupEditBranchProperty); }
            set { SetValue(LabelLookupEditBranchProperty, value); }
        }
        public string WidthLookupEditBranch
        {
            get { return (string)GetValue(WidthLookupEidtBranchProperty); }
            set { SetValue(WidthLookupEidtBranchProperty, value); }
        }
        public delegate void BranchLookupEditRowSelected(object SelectedRecord);
        public event BranchLookupEditRowSelected BranchPopupClosedHandler;

        public LookupEditBranchMaster()
        {
            InitializeComponent();
            LabelLookupEditBranchItem.SetBinding(DevExpress.Xpf.LayoutControl.LayoutItem.LabelProperty, new System.Windows.Data.Binding(PropertyLabel) { Source = this, Mode = BindingMode.TwoWay });
            leBranch.SetBinding(WidthProperty, new System.Windows.Data.Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
            leBranch.PopupClosed += leBranch_PopupClosed;
        }

        /// <summary>
        /// Does nothing unless BranchPopupClosedHandler has subscribers. Any exception inside, such
        /// as First on an empty branch list, is caught and shown through MessageHelper rather than
        /// propagating.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (BranchPopupClosedHandler != null)
                {
                    if (!MultipleSelection)
                    {
                        SelectedItem = leBranch.SelectedItem;
                        BranchPopupClosedHandler(leBranch.SelectedItem);
                    }
                    else
                    {
                        // Example: with rows B01, B02 and B03, and NSelect true on B01 and B03,
                        // the loop builds "B01,B03," and the trailing comma is cut to give
                        // "B01,B03".
                        IEnumerable<GetBranchMaster> bmasters = branchlist.Where(cashBank => cashBank.NSelect == true);
                        string lstBranch = "";
                        SelectedIndex = leBranch.SelectedIndex;
                        foreach (GetBranchMaster masterrec in bmasters)
                        {
                            lstBranch = lstBranch + masterrec.BRANCHCODE + ",";
                        }
                        if (lstBranch.Length> 0)
                        {
                            leBranch.Text = lstBranch.Substring(0, lstBranch.Length - 1);
                            SelectedItem = leBranch.Text;
                        }
                        else
                        {
                            // With nothing checked, the popup is closed, the event is marked
                            // handled and the text falls back to the first branch code in the
                            // list.
                            leBranch.ClosePopup();
                            leBranch.Text =  branchlist.First().BRANCHCODE;
                            SelectedItem = null;
                            e.Handled = true;

                        }
                        // Both multi-mode paths end here, so SelectedItem ends up as the editor
                        // text and subscribers receive a string rather than a GetBranchMaster.
                        SelectedItem = leBranch.Text;
                        BranchPopupClosedHandler(leBranch.Text);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
    }
}
