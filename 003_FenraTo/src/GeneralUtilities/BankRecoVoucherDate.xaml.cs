/*
 * Resets bank reconciliation voucher dates for a chosen range of transaction dates through the
 * addon service. The constructor wires Save and Info, sets both dates to today, and sets the Ok
 * button from the re-initialization check box. Except for user LDBO, it also starts a role check
 * whose answer enables or locks the inputs. SaveClick asks for confirmation, builds a
 * BankRecoVoucherDateRequestSC from the displayed dates and sends it, and a successful response
 * resets the form. Exceptions in SaveClick and in both completion handlers are written to the
 * error log instead of being shown.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using System.Windows.Controls;

using AppControls;

using ServerSerialization;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.GeneralUtilities;
using FenraTo.DayToDayProxy;

using DevExpress.Xpf.Editors;

namespace FenraTo.GeneralUtilities
{
    public partial class BankRecoVoucherDate : BaseControl, IBaseControl
    {
        /// <summary>
        /// Addon client for the update call, replaced on each confirmed save.
        /// </summary>
        private AddonProxy.AddonServiceClient loWebServ = null;
        /// <summary>
        /// Day-to-day client used only for the role check.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient locontract = null;

        private string strOptionName = string.Empty;
        private string strRoleName = string.Empty;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Request built fresh on each confirmed save and holding the parsed date range.
        /// </summary>
        private Model.BankRecoVoucherDateRequestSC objBankRecoVoucherDateReq = null;

        public BankRecoVoucherDate()
        {
            InitializeComponent();
            
            strRoleName = "BANKVOUCHERDATE";
            // Makes navCrud the control's current action bar.
            _CurrActionControl = navCrud;
            this.ButtonFuncCall();
            this.ShortCutBind();

            strOptionName = "Bank Reco Voucher Date";

            // Formatting today in dd/MM/yyyy and parsing it back gives today's date with no time
            // part.
            deTransFromDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            deTransToDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // The Ok button follows whatever state the check box starts in.
            EnableDisableCommands(Convert.ToBoolean(chkVouDateReinitialization.IsChecked));
            // strRoleName was set above, so CheckRole always runs here; the LDBO test is inside
            // it.
            if (strRoleName != string.Empty)
            {
                CheckRole();
            }
        }

        private void ButtonFuncCall()
        {
            navCrud.SaveFunc = () =>
            {
                SaveClick(); return true;
            };
            navCrud.InfoFunc = () =>
            {
                this.InfoClick(); return true;
            };
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = strRoleName });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        
        /// <summary>
        /// Asks for confirmation first. Yes sends the update, and any other answer unticks the
        /// check box and disables Ok.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                ErrorWindow.Result liRes = MessageHelper.Show("Do you really want to Reinitialize", "Record Initialization", MsgBoxBtnType.YesNo);
                if (liRes == ErrorWindow.Result.Yes)
                {
                    objBankRecoVoucherDateReq = new Model.BankRecoVoucherDateRequestSC();
                    // Helper.year4Dig is applied to the displayed text before it is parsed as
                    // dd/MM/yyyy. Any other shape makes ParseExact throw, and the catch below logs
                    // it.
                    objBankRecoVoucherDateReq.TransDateFrom = DateTime.ParseExact(Helper.year4Dig(deTransFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    objBankRecoVoucherDateReq.TransDateTo = DateTime.ParseExact(Helper.year4Dig(deTransToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    loWebServ = ServiceFactory.CreateAddonServiceClient();
                    // The busy flag is set only once the client exists; it is cleared in the
                    // completion handler or in the catch.
                    IsLoading = true;
                    loWebServ.UpdateBankRecoVoucherDateCompleted += new EventHandler<UpdateBankRecoVoucherDateCompletedEventArgs>(loWebServ_UpdateBankRecoVoucherDateCompleted);
                    loWebServ.UpdateBankRecoVoucherDateAsync(objBankRecoVoucherDateReq, null);
                }
                else
                {   
                    // Declining makes the user tick the box again before Ok is enabled.
                    chkVouDateReinitialization.IsChecked = false;
                    EnableDisableCommands(Convert.ToBoolean(chkVouDateReinitialization.IsChecked));
                    return;
                }
            }
            catch (Exception Ex)
            {
                // Clears the busy flag in case the failure came after it was set.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Enables or disables navCrud's Ok button. It is called from the check box, the role check
        /// and the reset.
        /// </summary>
        private void EnableDisableCommands(bool btnSaveInd)
        {
            navCrud.EnableButton(ButtonType.Ok, btnSaveInd);
        }

        /// <summary>
        /// Returns the form to its starting state after a successful update: box unticked, Ok
        /// disabled, both dates set to today.
        /// </summary>
        private void ResetValues()
        {
            chkVouDateReinitialization.IsChecked = false;
            EnableDisableCommands(false);
            deTransFromDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            deTransToDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        public void CheckRole()
        {
            // User LDBO skips the check, so its inputs keep the state the constructor gave them.
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract.RoleCheckAsync(strRoleName, strRoleName, null);
            }
        }
        
        /// <summary>
        /// Enables or locks the check box and both date editors together, based on the role answer.
        /// </summary>
        private void EnableDisableControls(Boolean optVal)
        {
            chkVouDateReinitialization.IsEnabled = optVal;
            deTransFromDate.IsEnabled = optVal;
            deTransToDate.IsEnabled = optVal;
        }

        /// <summary>
        /// Enables Ok whenever the box is ticked.
        /// </summary>
        private void chkVouDateReinitialization_Checked(object sender, RoutedEventArgs e)
        {            
            EnableDisableCommands(Convert.ToBoolean(chkVouDateReinitialization.IsChecked));
        }

        private void loWebServ_UpdateBankRecoVoucherDateCompleted(object sender, AddonProxy.UpdateBankRecoVoucherDateCompletedEventArgs e)
        {
            // The busy flag is cleared before the error check, so it also clears on failure.
            IsLoading = false;
            try
            {
                // The form is reset and a confirmation shown only on success; errors go through
                // ErrorHandle with the option name.
                if (DeCompressor.ErrorHandle(e.Error, this.strOptionName, null, string.Empty))
                {
                    ResetValues();
                    MessageHelper.Show(this.strOptionName + " updated successfully");
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                // An error, a null result or an empty result changes nothing, leaving the controls
                // as the constructor set them.
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        // Only a first element equal to the string "true" grants access; any other
                        // value disables the Ok button and the inputs and shows a message.
                        if (e.Result[0].Equals("true"))
                        {
                            EnableDisableCommands(true);
                            EnableDisableControls(true);
                        }
                        else
                        {
                            EnableDisableCommands(false);
                            EnableDisableControls(false);
                            MessageBox.Show("User does not have rights to access this option");
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        public string GetTitle()
        {
            return strOptionName;
        }
        public Control DefaultFocusableControl
        {
            get { return chkVouDateReinitialization; }
        }
        /// <summary>
        /// Aborts any open clients and detaches their completion handlers and the check box handler
        /// before dropping references and clearing Content and DataContext.
        /// </summary>
        public void Dispose()
        {
            if (loWebServ != null)
            {
                loWebServ.Abort();
                loWebServ.UpdateBankRecoVoucherDateCompleted -= new EventHandler<AddonProxy.UpdateBankRecoVoucherDateCompletedEventArgs>(loWebServ_UpdateBankRecoVoucherDateCompleted);
                loWebServ = null;
                
            }
            if (locontract != null)
            {
                locontract.Abort();
                locontract.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract = null;
            }
            strOptionName = null;
            strRoleName = null;
            lstShortcutInfo = null;
            objBankRecoVoucherDateReq = null;
            this.chkVouDateReinitialization.Checked -= new RoutedEventHandler(chkVouDateReinitialization_Checked);
            chkVouDateReinitialization = null;
            deTransFromDate = null;
            deTransToDate = null;
            navCrud = null;
            _CurrActionControl = null;

            this.Content = null;
            this.DataContext = null;
        }
    }
}
