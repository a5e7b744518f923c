/*
 * Shows one client's general options as a form: nine yes/no charge flags, eleven rate and cost
 * text fields, and a grid of product rows. The constructor reads the user mode from the
 * application object, builds the grid columns first, then picks one path. In mode "I" the form is
 * cleared, unlocked and given input masks and hints. With a blank mode and a known client code,
 * the form is filled from a master-service call whose completion handler writes into the controls
 * later. Exceptions are written to the error log and not rethrown, so a failed step leaves the
 * form partly set up.
 */
#region Using
using DevExpress.Printing.Native;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using FenraTo;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using MasterProxy = FenraTo.MasterProxy;
#endregion

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDGeneralOptionII.xaml
    /// </summary>
    public partial class LDGeneralOptionII : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Field initializers run before the constructor body, so a failing cast here happens
        /// outside the constructor's try block and is not logged by its catch.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Copied from the application's current user mode in the constructor. "I" selects the
        /// editable entry path, and blank or whitespace allows loading. ReadOnlyFalse and
        /// NullTextAdd read this field again, so changing it later affects only later calls to
        /// them.
        /// </summary>
        public string lc_Mode = string.Empty;
        #endregion

        #region Constructor
        public LDGeneralOptionII()
        {
            try
            {
                base.AllowMultipleInstance = false;
                InitializeComponent();
                // Mode is read after InitializeComponent because the methods called below touch
                // the XAML controls.
                lc_Mode = app.Current_UserMode;
                // Only mode "I" unlocks and clears the inputs. Any other mode leaves the read-only
                // state and masks as the XAML defines them.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // Columns are built in every mode and before any load, so the grid already has its
                // layout when the asynchronous result later sets ItemsSource.
                GridColumnGenerator();
                // Loading needs both a client code and a blank mode, so mode "I" always opens an
                // empty form. Any other non-blank mode also skips loading and shows the XAML
                // defaults.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }


            }
            catch (Exception ex)
            {
                // Inside a constructor, GetCurrentMethod().Name gives ".ctor", which is the name
                // that reaches the log.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Function

        /// <summary>
        /// Method to fill Line Details
        /// </summary>
        /// <param name="tcClientCode"></param>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                FenraTo.MasterProxy.MasterServiceClient lc_Service;
                {
                    // A new service client is created on every call. The completion handler is
                    // attached before the asynchronous call starts, so the reply cannot arrive
                    // before anything listens for it.
                    lc_Service = ServiceFactory.CreateMasterClient();
                    // The surrounding try only covers creating the client and starting the call.
                    // This handler runs later, outside that try, so exceptions thrown in it are
                    // not logged by the catch below.
                    lc_Service.getGenOptIICompleted += (src, e) =>
                    {
                       List<Model.ListContainer> lc_LContainer;
                        // Short-circuit order matters: the payload is decompressed only when
                        // ErrorHandle accepts the reply's error state, and controls are filled
                        // only when decompression succeeds.
                        if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lc_LContainer, false, "", ""))
                        {
                            if (lc_LContainer[0] != null)
                            {
                                // The first container holds the option records. Only the first
                                // record is shown even if several come back.
                                List<Model.GenOptionIISC> lc_func = DeCompressor.Execute<List<Model.GenOptionIISC>>(lc_LContainer[0].ListItem,"");

                                if (lc_func.Count > 0)
                                {
                                    // Only the exact string "N" clears a box. "Y", an empty
                                    // string, null or any other value checks it, so "n" in lower
                                    // case shows as checked.
                                    chkServiceTax.IsChecked = lc_func.FirstOrDefault().CSERVICETAX == "N" ? false : true;
                                    chkTurnOverTax.IsChecked = lc_func.FirstOrDefault().CCHARGETURNOVER == "N" ? false : true;
                                    chkStampCharges.IsChecked = lc_func.FirstOrDefault().CSTAMPCHARGE == "N" ? false : true;
                                    chkOtherCharges.IsChecked = lc_func.FirstOrDefault().COTHERCHARGE == "N" ? false : true;
                                    chkSTTTax.IsChecked = lc_func.FirstOrDefault().CCHARGESTT == "N" ? false : true;
                                    chkOneSideBrokerage.IsChecked = lc_func.FirstOrDefault().CONESIDEBROKERAGE == "N" ? false : true;
                                    chkDeliveryBrokerage.IsChecked = lc_func.FirstOrDefault().CDELIVERYBROKERAGE == "N" ? false : true;
                                    chkCashTurnOverBrokerage.IsChecked = lc_func.FirstOrDefault().CCHARGETURNOVERBROKERAGE == "N" ? false : true;
                                    chkFoTurnOverBrokerage.IsChecked = lc_func.FirstOrDefault().CFOTURNOVERBROKERAGE == "N" ? false : true;

                                    // Numeric values arrive as strings and are assigned to Text as
                                    // they are, with no parsing or formatting here.
                                    txtIntrate.Text = lc_func.FirstOrDefault().NINTERESTRATE;
                                    txtGracePeriod.Text = lc_func.FirstOrDefault().NGRACEPERIOD;
                                    txtDrCostMin.Text = lc_func.FirstOrDefault().NDRCOSTMIN;
                                    txtDrcostMinPercent.Text = lc_func.FirstOrDefault().NDRCOSTMINPERCENT;
                                    txtCrCostMin.Text = lc_func.FirstOrDefault().NCRCOSTMIN;
                                    txtCrCostMinPercent.Text = lc_func.FirstOrDefault().NCRCOSTMINPERCENT;
                                    txtHoldCost.Text = lc_func.FirstOrDefault().NHOLDINGCOST;
                                    txtPcostMin.Text = lc_func.FirstOrDefault().NPLEDGECOSTMIN;
                                    txtPcostMinPercent.Text = lc_func.FirstOrDefault().NPLEDGECOSTMINPERCENT;
                                    txtUnPcostMin.Text = lc_func.FirstOrDefault().NUNPLEDGECOSTMIN;
                                    txtUnPcostMinPercent.Text = lc_func.FirstOrDefault().NUNPLEDGECOSTMINPERCENT;
                                    // The second container fills the grid. This happens only when
                                    // the first list is non-empty, so an empty options list also
                                    // leaves the grid unbound.
                                    grdDetails.ItemsSource= DeCompressor.Execute<List<Model.GenOptionIISC>>(lc_LContainer[1].ListItem,"");
                                }
                                   
                            }
                        }
                    };
                    // Returns at once. The controls change only when the completion handler above
                    // runs.
                    lc_Service.getGenOptIIAsync(tcClientCode);
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }




        /// <summary>
        /// Method to Grid Add Function
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // SearchBox is used here only for its Generate method, which lays out the columns
                // of grdDetails.
                AppControls.SearchBox lc_LDGrid = new AppControls.SearchBox();
               

                // All six strings are pipe-delimited and aligned by position: entry n of each
                // describes column n. Adding or removing a column means editing the same position
                // in every string.
                String lc_lblText = String.Empty;
                String lc_columnWidth = String.Empty;
                String lc_widthType = String.Empty;
                String lc_columnName = String.Empty;
                String lc_isVisible = String.Empty;
                String lc_isVisisbleType = String.Empty;

                //Product Details;
                lc_lblText = "Dp Code|Dp ID|Beneficiary A/C|Exch|Ben|POA|RST(0).|Product Desc.|MB";
                // Worked example for the third column: label "Beneficiary A/C", width 100, width
                // type "C", column name CBENIFICIARYACCOUNT, visible "Y", visible type "N". Each
                // string has nine entries.
                lc_columnWidth = "80|80|100|70|70|70|70|80|45";
                lc_widthType = "C|C|C|C|K|K|K|C|K";
                lc_columnName = "CDPCODE|CDPID|CBENIFICIARYACCOUNT|CEXCHANGECODE|CBENACCOUNT|CPOAGIVEN|CRESTRICT|CPRODUCTDESCRIPTION|CMARGINBENIFIT";
                lc_isVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lc_isVisisbleType = "N|N|N|N|N|N|N|N|N";

                // grdDetails is passed as the target, so this must run after InitializeComponent
                // has created it.
                lc_LDGrid.Generate(lc_lblText, lc_columnName, lc_isVisible, lc_columnWidth, lc_widthType, lc_isVisisbleType, grdDetails, "", false, "", "");

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ReadOnlyFalse()
        {
            try
            {
                // Defaults to read-only. Only mode "I" turns editing on, so a call in any other
                // mode locks every field listed below.
                bool ViewType = true;
                if (lc_Mode == "I")
                {
                    // Clearing comes before NullTextAdd so the masks and hints are applied to
                    // emptied fields.
                    ClearText();
                    ViewType = false;

                }

                // NullTextAdd checks lc_Mode again by itself, so it chooses the entry or view
                // setup independently of ViewType.
                NullTextAdd();
                //CE
                chkServiceTax.IsReadOnly = ViewType;
                // Each of the nine checkboxes and eleven text fields gets the same flag. A new
                // control added to the form needs its own line here to follow the mode.
                chkTurnOverTax.IsReadOnly = ViewType;
                chkStampCharges.IsReadOnly = ViewType;
                chkOtherCharges.IsReadOnly = ViewType;
                chkSTTTax.IsReadOnly = ViewType;
                chkOneSideBrokerage.IsReadOnly = ViewType;
                chkCashTurnOverBrokerage.IsReadOnly = ViewType;
                chkFoTurnOverBrokerage.IsReadOnly = ViewType;
                chkDeliveryBrokerage.IsReadOnly = ViewType;
                //TE
                txtIntrate.IsReadOnly = ViewType;
                // Same rule for the text fields: false in mode "I", true otherwise.
                txtGracePeriod.IsReadOnly = ViewType;
                txtDrCostMin.IsReadOnly = ViewType;
                txtDrcostMinPercent.IsReadOnly = ViewType;
                txtCrCostMin.IsReadOnly = ViewType;

                txtCrCostMinPercent.IsReadOnly = ViewType;
                txtHoldCost.IsReadOnly = ViewType;
                txtPcostMin.IsReadOnly = ViewType;
                txtPcostMinPercent.IsReadOnly = ViewType;
                txtUnPcostMin.IsReadOnly = ViewType;
                txtUnPcostMinPercent.IsReadOnly = ViewType;


            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ClearText()
        {
            try
            {
                //CE
                chkServiceTax.IsChecked = false;
                // All nine flags become unchecked, which matches a record whose flags are all "N".
                chkTurnOverTax.IsChecked = false;
                chkStampCharges.IsChecked = false;
                chkOtherCharges.IsChecked = false;
                chkSTTTax.IsChecked = false;
                chkOneSideBrokerage.IsChecked = false;
                chkOneSideBrokerage.IsChecked = false;
                chkCashTurnOverBrokerage.IsChecked = false;
                chkFoTurnOverBrokerage.IsChecked = false;
                chkDeliveryBrokerage.IsChecked = false;
                //TE
                txtIntrate.Text = " ";
                // Fields are set to a single space rather than an empty string, so code that reads
                // them back should use whitespace-aware checks such as IsNullOrWhiteSpace.
                txtGracePeriod.Text = " ";
                txtDrCostMin.Text = " ";
                txtDrcostMinPercent.Text = " ";
                txtCrCostMin.Text = " ";
                txtCrCostMinPercent.Text = " ";
                txtHoldCost.Text = " ";
                txtPcostMin.Text = " ";
                txtPcostMinPercent.Text = " ";
                txtUnPcostMin.Text = " ";
                txtUnPcostMinPercent.Text = " ";
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Mask and Tooltip Assist
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                // Entry mode resets the flags again, then gives each text field a hint shown when
                // empty, an input mask and a tooltip. The other branch strips hints and masks so
                // loaded values show as plain text.
                if (lc_Mode == "I")//mask and tooltip assist
                {
                    chkServiceTax.IsChecked = false;

                    chkTurnOverTax.IsChecked = false;

                    chkStampCharges.IsChecked = false;

                    chkOtherCharges.IsChecked = false;

                    chkSTTTax.IsChecked = false;

                    chkOneSideBrokerage.IsChecked = false;
                    chkOneSideBrokerage.IsChecked = false;

                    chkCashTurnOverBrokerage.IsChecked = false;

                    chkFoTurnOverBrokerage.IsChecked = false;

                    chkDeliveryBrokerage.IsChecked = false;

                    // NullText is the grey hint shown while the field is empty. AllowNullInput
                    // lets the user clear the field back to that state.
                    txtIntrate.NullText = "Interest Rate";
                    txtIntrate.MaskType = MaskType.Numeric;
                    // In .NET numeric format the part before ";" is for positive values and the
                    // part after it for negatives. The pattern allows up to three integer digits
                    // and two decimals, so 12.5 displays as 12.50.
                    txtIntrate.Mask = "##0.00;<<##0.00>>";
                    txtIntrate.AllowNullInput = true;
                    // MaskUseAsDisplayFormat keeps the mask formatting when the field is not being
                    // edited, not only while typing.
                    txtIntrate.MaskUseAsDisplayFormat = true;
                    txtIntrate.SetToolTip("Interest Rate Details");

                    txtGracePeriod.NullText = "Grace Period";
                    // Grace period uses a regular-expression mask instead of a numeric one.
                    txtGracePeriod.MaskType = MaskType.RegEx;
                    // One or two digits only, so any whole number from 0 to 99 is accepted, and
                    // "100", decimals or signs cannot be typed.
                    txtGracePeriod.Mask = @"\d{1,2}";
                    txtGracePeriod.AllowNullInput = true;
                    txtGracePeriod.MaskUseAsDisplayFormat = true;
                    txtGracePeriod.SetToolTip("Grace Period Details");



                    // The rest of the cost and percent fields reuse the interest-rate mask. The
                    // percent fields are therefore limited only to 999.99, not to 100.
                    txtDrCostMin.NullText = "Debtor Min Cost";
                    txtDrCostMin.MaskType = MaskType.Numeric;
                    txtDrCostMin.Mask = "##0.00;<<##0.00>>";
                    txtDrCostMin.AllowNullInput = true;
                    txtDrCostMin.MaskUseAsDisplayFormat = true;
                    txtDrCostMin.SetToolTip("Debtor Minimum Cost ");

                    txtDrcostMinPercent.NullText = "Debitor Min Percent";
                    txtDrcostMinPercent.MaskType = MaskType.Numeric;
                    txtDrcostMinPercent.Mask = "##0.00;<<##0.00>>";
                    txtDrcostMinPercent.AllowNullInput = true;
                    txtDrcostMinPercent.MaskUseAsDisplayFormat = true;
                    txtDrcostMinPercent.SetToolTip("Debtor Minimum Percentage ");

                    txtCrCostMin.NullText = "Creditor Min Cost";
                    txtCrCostMin.MaskType = MaskType.Numeric;
                    txtCrCostMin.Mask = "##0.00;<<##0.00>>";
                    txtCrCostMin.AllowNullInput = true;
                    txtCrCostMin.MaskUseAsDisplayFormat = true;
                    txtCrCostMin.SetToolTip("Creditor Minimum Cost");

                    txtCrCostMinPercent.NullText = "Creditor Min Percent";
                    txtCrCostMinPercent.MaskType = MaskType.Numeric;
                    txtCrCostMinPercent.Mask = "##0.00;<<##0.00>>";
                    txtCrCostMinPercent.AllowNullInput = true;
                    txtCrCostMinPercent.MaskUseAsDisplayFormat = true;
                    txtCrCostMinPercent.SetToolTip("Creditor Minimum Percentage");


                    // Holding cost has no minimum/percent pair, unlike the debtor, creditor,
                    // pledge and unpledge fields.
                    txtHoldCost.NullText = "Holding Cost";
                    txtHoldCost.MaskType = MaskType.Numeric;
                    txtHoldCost.Mask = "##0.00;<<##0.00>>";
                    txtHoldCost.AllowNullInput = true;
                    txtHoldCost.MaskUseAsDisplayFormat = true;
                    txtHoldCost.SetToolTip("Holding Cost Details");


                    // Pledge and unpledge each have a minimum-cost field and a minimum-percent
                    // field, set up the same way as the debtor and creditor pairs above.
                    txtPcostMin.NullText = "Pledge Min Cost";
                    txtPcostMin.MaskType = MaskType.Numeric;
                    txtPcostMin.Mask = "##0.00;<<##0.00>>";
                    txtPcostMin.AllowNullInput = true;
                    txtPcostMin.MaskUseAsDisplayFormat = true;
                    txtPcostMin.SetToolTip("Pledge Minimum Cost");

                    txtPcostMinPercent.NullText = "Pledge Min Percent";
                    txtPcostMinPercent.MaskType = MaskType.Numeric;
                    txtPcostMinPercent.Mask = "##0.00;<<##0.00>>";
                    txtPcostMinPercent.AllowNullInput = true;
                    txtPcostMinPercent.MaskUseAsDisplayFormat = true;
                    txtPcostMinPercent.SetToolTip("Pledge Minimum Percentage ");

                    txtUnPcostMin.NullText = "Unpledge Min Cost";
                    txtUnPcostMin.MaskType = MaskType.Numeric;
                    txtUnPcostMin.Mask = "##0.00;<<##0.00>>";
                    txtUnPcostMin.AllowNullInput = true;
                    txtUnPcostMin.MaskUseAsDisplayFormat = true;
                    txtUnPcostMin.SetToolTip("Unpledge Minimum Cost");

                    txtUnPcostMinPercent.NullText = "Unpledge Min Percent";
                    txtUnPcostMinPercent.MaskType = MaskType.Numeric;
                    txtUnPcostMinPercent.Mask = "##0.00;<<##0.00>>";
                    txtUnPcostMinPercent.AllowNullInput = true;
                    txtUnPcostMinPercent.MaskUseAsDisplayFormat = true;
                    txtUnPcostMinPercent.SetToolTip("Unpledge Minimum Percentage");
                }

                else // this part was added to view the previous data entered
                {
                    // View path: empty hints on every control, so a missing value shows as blank
                    // and not as a placeholder label.
                    chkServiceTax.NullText = "";
                    chkTurnOverTax.NullText = "";
                    chkStampCharges.NullText = "";
                    chkOtherCharges.NullText = "";
                    chkSTTTax.NullText = "";
                    chkOneSideBrokerage.NullText = "";
                    chkCashTurnOverBrokerage.NullText = "";
                    chkFoTurnOverBrokerage.NullText = "";
                    chkDeliveryBrokerage.NullText = "";

                    txtIntrate.NullText = "";
                    txtGracePeriod.NullText = "";
                    txtDrCostMin.NullText = "";
                    txtDrcostMinPercent.NullText = "";
                    txtCrCostMin.NullText = "";
                    txtCrCostMinPercent.NullText = "";
                    txtHoldCost.NullText = "";
                    txtPcostMin.NullText = "";
                    txtPcostMinPercent.NullText = "";
                    txtUnPcostMin.NullText = "";
                    txtUnPcostMinPercent.NullText = "";

                    // Placeholders are turned off so that unmasked values such as loaded strings
                    // are not padded with mask characters.
                    txtIntrate.MaskShowPlaceHolders = false;
                    txtGracePeriod.MaskShowPlaceHolders = false;
                    txtDrCostMin.MaskShowPlaceHolders = false;
                    txtDrcostMinPercent.MaskShowPlaceHolders = false;
                    txtCrCostMin.MaskShowPlaceHolders = false;
                    txtCrCostMinPercent.MaskShowPlaceHolders = false;
                    txtHoldCost.MaskShowPlaceHolders = false;
                    txtPcostMin.MaskShowPlaceHolders = false;
                    txtPcostMinPercent.MaskShowPlaceHolders = false;
                    txtUnPcostMin.MaskShowPlaceHolders = false;
                    txtUnPcostMinPercent.MaskShowPlaceHolders = false;

                    // Removing the masks lets any string from the service display as it is, even
                    // one that would not fit the numeric pattern.
                    txtIntrate.MaskType = MaskType.None;
                    txtGracePeriod.MaskType = MaskType.None;
                    txtDrCostMin.MaskType = MaskType.None;
                    txtDrcostMinPercent.MaskType = MaskType.None;
                    txtCrCostMin.MaskType = MaskType.None;
                    txtCrCostMinPercent.MaskType = MaskType.None;
                    txtHoldCost.MaskType = MaskType.None;
                    txtPcostMin.MaskType = MaskType.None;
                    txtPcostMinPercent.MaskType = MaskType.None;
                    txtUnPcostMin.MaskType = MaskType.None;
                    txtUnPcostMinPercent.MaskType = MaskType.None;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Title
        /// </summary>
        /// <returns></returns>
        public String GetTitle()
        {
            // An empty string is returned, so the control supplies no title of its own.
            return "";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Null means the control names no control to receive focus by default.
            get { return null; }
        }
        /// <summary>
        /// Dispose
        /// </summary>
        public void Dispose()
        {

        }
        #endregion


    }
}
