/*
 * A WPF control built on DevExpress editors that edits margin parameter limits, with two layouts
 * chosen by the string assigned to loadedForm. "FT" collapses the percentage rows and groups and
 * sets short integer masks, while "Equate" shows them and sets decimal masks. Two Validate
 * handlers act only on value changes and pass the entered value to the shared GlobalSettingHelper
 * field. Dispose detaches the handlers, clears that helper and drops the content, so it must come
 * last.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using Model;

namespace FenraTo.Master.ClientMaster.FrontEndLimits
{
    /// <summary>
    /// Interaction logic for MarginParameter.xaml
    /// </summary>
    public partial class MarginParameter : AppControls.BaseControl
    {

        /// <summary>
        /// Shared by both working validation handlers; Dispose sets it to null, so those handlers
        /// must not run after Dispose.
        /// </summary>
        GlobalSettingHelper oGSHelper = new GlobalSettingHelper();
        /// <summary>
        /// The setter uses named editors, so it needs InitializeComponent to have run. Only "FT"
        /// and "Equate" change anything; any other value leaves the layout as it is.
        /// </summary>
        public string loadedForm
        {
            get { return _loadedForm; }
            set
            {
                if (value == "FT")
                {
                    // setVisibility also shows liBlank2 and liBlank3 in place of the collapsed
                    // rows.
                    setVisibility(Visibility.Collapsed);
                    // As a regular expression this allows an optional minus and at most one digit,
                    // for example "-5" or "7".
                    txtRetain.Mask = "(-)?\\d?";
                    // Up to two digits, for example "45". MaskType RegEx makes the editor read the
                    // mask string as a regular expression.
                    txtGrossCheck1.Mask = @"\d?\d?";
                    txtGrossCheck1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                }
                else if (value == "Equate" )
                {
                    txtSingleLimit.Mask = "(-)?\\d?{10}";
                    txtSingleLimit.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    setVisibility(Visibility.Visible);
                    // Up to two digits, a literal dot, then up to two digits, for example "12.50".
                    // The same pattern is reused for several boxes below.
                    txtMTMOrder.Mask = @"\d?\d?\.\d?\d?";
                    txtMTMOrder.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtNetSale.Mask = @"\d?\d?\.\d?\d?";
                    // Up to thirteen integer digits, a dot, then up to two decimals.
                    txtPOValue.Mask = "\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\d?\\.\\d?{2}";
                    txtGrossMultiplier.Mask = @"\d?\d?\.\d?\d?";
                    txtNetExposer.Mask = @"\d?\d?\.\d?\d?";
                    txtTurnOver.Mask = @"\d?\d?\.\d?\d?";
                    txtPendingOrder.Mask = @"\d?\d?\.\d?\d?"; ;
                    txtNetPosition.Mask = @"\d?\d?\.\d?\d?";
                    txtInitialMargin.Mask = @"\d?\d?\.\d?\d?";
                    txtBuyExpoMult.Mask = @"\d?\d?\.\d?\d?";
                    txtGrossCheck.Mask = @"\d?{2}";
                    // This runs after setVisibility(Visible) has shown this group, so Equate ends
                    // with it collapsed while the other groups stay visible.
                    lgodinexport.Visibility = Visibility.Collapsed;
                }
            }
        }

        private string _loadedForm = string.Empty;
        public MarginParameter()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
        }

        private void txtGrossMultiplier_LostFocus(object sender, ValidationEventArgs e)
        {
            // Acts only when validation was raised by a changed value, not by other update
            // sources.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
            {
                // Returns early when no MarginParameterLimits is bound or the record is not
                // selected, so only a selected record is checked.
                MarginParameterLimits moMarPML = this.DataContext as MarginParameterLimits;
                if (moMarPML == null) return;
                if (!moMarPML.IsSelected) return;
                // The helper receives the record's periodicity and GEMultiplier together with the
                // editor itself.
                Boolean moRes = oGSHelper.ValidateGrossMultiplier(moMarPML.periodicity, moMarPML.GEMultiplier, txtGrossMultiplier);
            }
        }

        private void txtNetExposer_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtNetSale_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtTurnOver_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtPendingOrder_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtNetQuantity_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtNetPosition_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtSingleLimit_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtSingleQty_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void txtRetain_Validate(object sender, ValidationEventArgs e)
        {
        
        }

        private void txtIncludeMTMP_Validate(object sender, ValidationEventArgs e)
        {

        }

        private void setVisibility(Visibility result)
        {
            // One value goes to every percentage row and group. liBlank2 and liBlank3 get the
            // opposite, so Collapsed hides the rows and shows the blanks.
            liBEMargin.Visibility = liNePercent1.Visibility = liUseMultiplier.Visibility =
            liNePercent2.Visibility = liNePercent3.Visibility = liGEPercent1.Visibility =
            liGEPercent2.Visibility = liGEPercent3.Visibility = liMTMPercent1.Visibility = 
            liMTMPercent2.Visibility = liMTMPercent3.Visibility =
            liSEPercent1.Visibility = liSEPercent2.Visibility = liSEPercent3.Visibility =
            liTurnPercent1.Visibility = liTurnPercent2.Visibility = liTurnPercent3.Visibility = 
            liPenPercent1.Visibility = liPenPercent2.Visibility = liPenPercent3.Visibility = result
            ;
            lg1.Visibility = lg2.Visibility = lg3.Visibility = lg4.Visibility = lg5.Visibility 
                = lgAb7.Visibility =  result;
            liBlank2.Visibility = liBlank3.Visibility =(result == Visibility.Visible) ? Visibility.Collapsed: Visibility.Visible;
            lg6.Visibility = lgodinexport.Visibility = result;
        }

        public string GetTitle()
        {
            return "";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Because of `new`, this runs only when called through a MarginParameter reference, not
        /// through the base type.
        /// </summary>
        public new void Dispose()
        {
            oGSHelper = null;
            // Removing a delegate for the same method detaches it if it was attached; if it was
            // not attached, nothing happens.
            txtGrossMultiplier.Validate -= new ValidateEventHandler(txtGrossMultiplier_LostFocus);
            txtNetExposer.Validate -= new ValidateEventHandler(txtNetExposer_Validate);
            txtNetSale.Validate -= new ValidateEventHandler(txtNetSale_Validate);
            txtTurnOver.Validate -= new ValidateEventHandler(txtTurnOver_Validate);
            txtPendingOrder.Validate -= new ValidateEventHandler(txtPendingOrder_Validate);
            txtNetPosition.Validate -= new ValidateEventHandler(txtNetPosition_Validate);
            txtNetQuantity.Validate -= new ValidateEventHandler(txtNetQuantity_Validate);
            txtSingleLimit.Validate -= new ValidateEventHandler(txtSingleLimit_Validate);
            txtSingleQty.Validate -= new ValidateEventHandler(txtSingleQty_Validate);
            txtRetain.Validate -= new ValidateEventHandler(txtRetain_Validate);
            txtIncludeMTMP.Validate -= new ValidateEventHandler(txtIncludeMTMP_Validate);
            txtMarginOrderAllow.Validate -= new ValidateEventHandler(txtMarginOrderAllow_LostFocus);
            // After this the visual tree is released, and the named editors should no longer be
            // used.
            LayoutRoot = null;
            this.Content = null;
        }

        private void txtMarginOrderAllow_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
            {
                TextEdit txt = (TextEdit)sender;
                // An empty box is reset to "0".
                if (string.IsNullOrEmpty(txt.Text))
                    txt.Text = "0";
                else
                {
                    bool moRes = true;
                    moRes = oGSHelper.ValidatTZTAllowed(Convert.ToDouble(txt.Text), txt);
                    if (!moRes) txt.Text = "0";
                }
            }
        }
       

    }
    
}
