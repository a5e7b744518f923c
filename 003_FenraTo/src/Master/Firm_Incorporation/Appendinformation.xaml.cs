/*
 * A single screen either creates a new firm or changes an existing firm's address, and the
 * constructor's string picks which. When that string is "brgenclass720", setDefault loads all
 * firms into a combo box, and the Crud bar's Edit, Save and Cancel drive an address update through
 * SaveFirmListAsync. Otherwise the Ok button sends the form to CreateFirmAsync. Data is the
 * DataContext, so every bound field reads and writes the current AppendInformationSC record. Each
 * service handler is attached just before its asynchronous call and detached in its own completion
 * handler, and Dispose detaches any that remain and aborts both clients.
 */
using AppControls;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;

namespace FenraTo.Master.Firm_Incorporation
{
    public partial class AppendInformation : AppControls.BaseControl, AppControls.IBaseControl
    {

        /// <summary>
        /// Reading returns null when the DataContext is not an AppendInformationSC, and assigning a
        /// new record rebinds every bound field to it.
        /// </summary>
        public AppendInformationSC Data
        {
            get
            {
                return this.DataContext as AppendInformationSC;
            }
            set
            {
                this.DataContext = value;
            }
        }
        #region Class Member Declarations
        /// <summary>
        /// Filled through the out parameter in the firm-list completion handler and searched by
        /// firm name when the combo selection changes.
        /// </summary>
        List<AppendInformationSC> mlist = new List<AppendInformationSC>();
        /// <summary>
        /// Stays null until setDefault (address mode) or the Ok click (new-firm mode) creates it.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Holds the mode string, compared against "brgenclass720" throughout and against
        /// "brFirmIncorp3" in CheckRole.
        /// </summary>
        string vFormName = string.Empty;
        private App app = (App)App.Current;
        #endregion                
        /// <summary>
        /// InitializeComponent must run before any named control is touched, and Data must exist
        /// before the bindings are used, so the order of these steps matters.
        /// </summary>
        public AppendInformation(string vOption)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            vFormName = vOption;
            // These are the new-firm defaults; CENDFY is recomputed from the start-year box when
            // Ok is clicked, so the value given here is replaced.
            Data = new AppendInformationSC
                 {
                     CFIRMCODE = CurrentCompany.Firmnumber,
                     CCONNECTION = "APEXLD",
                     CDATASTORE = "Oracle",
                     CSTARTFY = "2012",
                     CENDFY = "2013",
                     CBACKUPREMINDER = "Yes",
                     LOGOFILENAME = "CompanyLogo.jpg"
                 };
            _CurrActionControl = BaicBtn;
            ButtonNavigation();
            ShortCutBind();
            // Only sends the role request; the buttons are enabled or disabled later, when the
            // reply arrives.
            CheckRole();
            layoutGroup1.Header = vFormName == "brgenclass720" ? "Change Firm's Address" : "New Firm Creation";
            layoutItem17.Visibility = vFormName == "brgenclass720" ? Visibility.Collapsed : Visibility.Visible;
            CompanyLogoImg.ImageSource = null;
            // In new-firm mode the data source and data service boxes are marked required, so
            // MyValidationHelper.IsValid fails while either is empty.
            if (vFormName == "brgenclass720")
                setDefault();
            else
            {
                AppControls.MyControlManager.SetIsRequired(ctxtDataSorceName, true);
                AppControls.MyControlManager.SetIsRequired(ctxtDataServiceN, true);
            }
        }

        //<summary>
        // Set the Default fields for change Firm's Address
        //</summary>
        private void setDefault()
        {
            // Fields start disabled in address mode and are only enabled by Edit; IsActive toggles
            // every control tagged with "IsEnableData".
            IsActive(false);            
            layoutItem8.Label = "Company Address";
            lytgrpFinYear.Visibility = Visibility.Collapsed;
            layoutItem12.Visibility = Visibility.Collapsed;
            lytCortAdr.Visibility = Visibility.Visible;
            lytConnection.Visibility = Visibility.Collapsed;
            lytdataSource.Visibility = Visibility.Collapsed;
            lytgrpDetails.Visibility = Visibility.Visible;
            layoutItem13.Visibility = Visibility.Collapsed;
            CompanyLogoImg.Height = 150;

            // Each Crud callback runs its handler and then returns true.
            Crud.SaveFunc = () =>
                              {
                                  SaveClick();
                                  return true;
                              };
            Crud.EditFunc = () =>
                              {
                                  EditClick();
                                  return true;
                              };
            Crud.CancelFunc = () =>
                              {
                                  CancelClick();
                                  return true;
                              };
            Crud.InfoFunc = () =>
                              {
                                  InfoClick();
                                  return true;
                              };
            _CurrCRUDControl = Crud;
            cbolayoutItem1.Visibility = Visibility.Visible;
            crud.Visibility = Visibility.Visible;
            layoutItem1.Visibility = Visibility.Collapsed;
            CompanyLogoImg.AllowImageAdding = false;
            // The client is created here because SaveClick and the list reload both reuse it. The
            // handler is attached before the asynchronous call so the completion cannot be missed.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetFirmListCompleted += new EventHandler<GetFirmListCompletedEventArgs>(mClient_GetFirmListCompleted);
            mClient.GetFirmListAsync(null);

        }
        #region Cancel Button Action
        /// <summary>
        /// Only locks the fields and the logo picker; Data is not reloaded, so values edited before
        /// Cancel stay in the bound record.
        /// </summary>
        private void CancelClick()
        {
            IsActive(false);
            CompanyLogoImg.AllowImageAdding = false;
        }
        #endregion
        # region Basic Buttons
        private void ButtonNavigation()
        {
            BaicBtn.OkFunc = () =>
            {
                BaicBtn_OkClick();
                return true;
            };
            BaicBtn.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        #endregion

        #region Edit ButtonAction
        private void EditClick()
        {
            CompanyLogoImg.AllowImageAdding = true;
            IsActive(true);
        }
        #endregion
        #region Save ButtonAction
        /// <summary>
        /// Validates, locks the form and shows the busy state, then sets the logo before saving.
        /// The completion handler is attached on each save and removed when that save completes, so
        /// it runs once per save.
        /// </summary>
        private void SaveClick()
        {
            if (MyValidationHelper.IsValid(this))
            {
                IsActive(false);
                CompanyLogoImg.AllowImageAdding = false;
                IsLoading = true;
                // When no image is shown, the logo bytes, file name and update flag are all
                // cleared, so the saved record carries no logo.
                if (CompanyLogoImg.image.Source != null)
                {
                    Data.CCOMPANYLOGO = CompanyLogoImg.ImageByte;
                }
                else
                {
                    Data.CCOMPANYLOGO = null;
                    Data.LOGOFILENAME = null;
                    Data.ISLOGOUPDATED = false;
                }
                mClient.SaveFirmListCompleted += new EventHandler<SaveFirmListCompletedEventArgs>(mClient_SaveFirmListCompleted);
                mClient.SaveFirmListAsync(Data);
            }
            else
            {
                ShowValidationError();
            }
        }
        #endregion

        #region Info ButtonAction
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region ShortCutBind
        /// <summary>
        /// Builds the shortcut help grid for the current mode: three rows (Edit, Save, Cancel) in
        /// address mode, or a single Ok row otherwise.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> keys = new List<tbllds>();
            if (vFormName == "brgenclass720")
            {
                keys.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
                keys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data",STr4="CHANGEFIRMADDRESS" });
                keys.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            }
            else
                keys.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click",STr4="APPENDFIRMINFO" });

            ShortcutKeyInfo.FillGrid(keys);
        }
        #endregion

        #region Ok Button
        /// <summary>
        /// Handles the new-firm flow and creates a fresh client on each click, after validation
        /// passes.
        /// </summary>
        private void BaicBtn_OkClick()
        {
            if (MyValidationHelper.IsValid(this))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.CreateFirmCompleted += new EventHandler<CreateFirmCompletedEventArgs>(mClient_CreateFirmCompleted);
                // The correspondence address, telephone, fax and email values are set to a single
                // space before sending.
                Data.CCORRADDRESS1 = " ";
                Data.CCORRADDRESS2 = " ";
                Data.CCORRADDRESS3 = " ";
                Data.CTELENUMBER = " ";
                Data.CFAXNUMBER = " ";
                Data.CEMAILID = " ";
                // The end year is derived from the start year before sending, for example start
                // 2012 gives ctxtEfy 2013 and CENDFY "2013".
                ctxtEfy.Value = ctxStFY.Value + 1;
                Data.CENDFY = ctxtEfy.Value.ToString();
                // NCOMMODITY is 1 when the box is checked and 0 when it is unchecked or
                // indeterminate (null).
                Data.NCOMMODITY = (chkCommodityF.IsChecked ?? false) ? 1 : 0;
                if (CompanyLogoImg.ImageSource != null)
                {
                    Data.CCOMPANYLOGO = CompanyLogoImg.ImageByte;
                }
                else
                {
                    Data.CCOMPANYLOGO = null;
                    Data.LOGOFILENAME = null;
                }
                mClient.CreateFirmAsync(Data);
                // Cleared again in mClient_CreateFirmCompleted.
                IsLoading = true;
            }
            else
            {
                ShowValidationError();
            }
        }
        #endregion

        private void IsActive(bool vValue)
        {
            MyControlManager.IsEnabled(this, "IsEnableData", vValue);
        }
        #region Method to Check the Roles
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var endPoint = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPoint;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The role key is "APPENDFIRMINFO" only when the mode string is "brFirmIncorp3"; every
            // other mode sends an empty string.
            _AddonProxy.GetRolesDetailsAsync(vFormName == "brFirmIncorp3" ? "APPENDFIRMINFO" : "", "", "");
        }
        #endregion
        #region LostFocus
        /// <summary>
        /// A start year of zero or less shows a message, and focus is returned through
        /// Dispatcher.BeginInvoke so it is applied after the current focus change finishes. Any
        /// positive year sets the end year one higher, for example 2015 gives 2016.
        /// </summary>
        private void ctxStFY_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ctxStFY.Value <= 0)
            {
                var result = MessageHelper.Show("Financial Year Cannot be Less than or Equal to Zero"
                    , "Financial Year Problem");
                Dispatcher.BeginInvoke(() =>
                                        {
                                            ctxStFY.Focus();
                                        });
            }
            else
            {
                ctxtEfy.Value = ctxStFY.Value + 1;
            }
        }
        #endregion
        #region cboFirmName SelectedIndexChanged
        /// <summary>
        /// Data becomes the first firm in mlist whose CFIRMNAME equals the selected item's text.
        /// Because that is the list's own object, edits change the mlist entry. If no firm matches,
        /// Data is null and the checkbox keeps its old state.
        /// </summary>
        private void cboFirmName_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (mlist != null)
            {
                Data = mlist.Where(x => x.CFIRMNAME == Convert.ToString(cboFirmName.SelectedItem)).FirstOrDefault();
                // The client-level box is checked only when NCLIENTLEVEL is exactly 1.
                if (Data != null)
                    chkClSw.IsChecked = (Data.NCLIENTLEVEL == 1 ? true : false);
            }
        }
        #endregion
        #region GetRolesDetails
        /// <summary>
        /// Detaches itself, then shows any error. Otherwise the first result, converted to a bool,
        /// enables or disables BaicBtn's buttons; an empty result leaves them as they are.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                BaicBtn.EnableButton(AppControls.ButtonType.None, Convert.ToBoolean(e.Result[0]));
        }
        #endregion
        #region Service: Created Firm
        /// <summary>
        /// Detaching first means a later Ok click, which attaches again on a new client, receives
        /// only its own completion.
        /// </summary>
        private void mClient_CreateFirmCompleted(object sender, CreateFirmCompletedEventArgs e)
        {
            try
            {
                mClient.CreateFirmCompleted -= new EventHandler<CreateFirmCompletedEventArgs>(mClient_CreateFirmCompleted);
                IsLoading = false;
                // On success the form is reset to the constructor's year defaults with no logo,
                // and focus moves back to the firm name for the next entry.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var result = MessageHelper.Show("Firm Successfully Created."
                                   , "Firm Created");
                    ctxtFirmName.Text = string.Empty;
                    ctxtFirmCode.Text = string.Empty;
                    ctxtShortName.Text = string.Empty;
                    ctxtDataSorceName.Text = string.Empty;
                    ctxtDataServiceN.Text = string.Empty;
                    ctxtFadd1.Text = string.Empty;
                    ctxtFadd2.Text = string.Empty;
                    ctxtFadd3.Text = string.Empty;
                    ctxStFY.Value = 2012;
                    ctxtEfy.Value = 2013;
                    ctxtCompOfficer.Text = string.Empty;
                    ctxtEmailId.Text = string.Empty;
                    ctxtTeleNo.Text = string.Empty;
                    CompanyLogoImg.ImageSource = null;
                    Dispatcher.BeginInvoke(() => {ctxtFirmName.Focus();});
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Service : Get Firm List
        /// <summary>
        /// Detaches itself, then fills mlist only when both the error check and Execute succeed.
        /// </summary>
        private void mClient_GetFirmListCompleted(object sender, GetFirmListCompletedEventArgs e)
        {
            mClient.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mClient_GetFirmListCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<AppendInformationSC>>(e.Result, out mlist))
            {
                if (mlist != null)
                {
                    // The combo box lists firm names only. Data is matched by the combo's current
                    // text, and every entry starts with ISLOGOUPDATED false.
                    cboFirmName.ItemsSource = mlist.Select(x => x.CFIRMNAME).ToList();
                    Data = mlist.Where(x => x.CFIRMNAME == cboFirmName.Text).FirstOrDefault();
                    mlist.ForEach(x => x.ISLOGOUPDATED = false);
                    if (Data != null)
                        chkClSw.IsChecked = (Data.NCLIENTLEVEL == 1 ? true : false);
                }
            }
        }
        #endregion
        #region Service : Firm Address Updates
        /// <summary>
        /// The busy state is cleared before the result is checked, so it ends even when an
        /// exception is thrown.
        /// </summary>
        private void mClient_SaveFirmListCompleted(object sender, SaveFirmListCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveFirmListCompleted -= new EventHandler<SaveFirmListCompletedEventArgs>(mClient_SaveFirmListCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var result = MessageHelper.Show("Firm Address Updated Successfully."
                                   , "Firm Address Updated");
                    // After a successful update, Data is reset and the firm list is fetched again
                    // on the same client, so the combo box and fields show the saved values.
                    Data = new AppendInformationSC();
                    mClient.GetFirmListCompleted += new EventHandler<GetFirmListCompletedEventArgs>(mClient_GetFirmListCompleted);
                    mClient.GetFirmListAsync(null);
                    Dispatcher.BeginInvoke(() =>
                                           {
                                               ctxtFirmName.Focus();
                                           });
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        #region IBaseControl Members
        /// <summary>
        /// Returns the same text the constructor puts in layoutGroup1's header for the current
        /// mode.
        /// </summary>
        public string GetTitle()
        {
            return vFormName == "brgenclass720" ? "Change Firm's Address" : "New Firm Creation";
        }

        public Control DefaultFocusableControl
        {
            get { return ctxtFirmName; }
        }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Detaches all three mClient handlers, whether or not they are still attached, then aborts
        /// the client; the role client is aborted and released the same way.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.CreateFirmCompleted -= new EventHandler<CreateFirmCompletedEventArgs>(mClient_CreateFirmCompleted);
                mClient.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mClient_GetFirmListCompleted);
                mClient.SaveFirmListCompleted -= new EventHandler<SaveFirmListCompletedEventArgs>(mClient_SaveFirmListCompleted);
                mClient.Abort();

            }
            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;

            }
            // The LostFocus and SelectedIndexChanged handlers are removed before the control
            // fields are set to null, because afterwards those fields are null.
            ctxStFY.LostFocus -= new RoutedEventHandler(ctxStFY_LostFocus);
            cboFirmName.SelectedIndexChanged -= new RoutedEventHandler(cboFirmName_SelectedIndexChanged);
            BaicBtn = null;
            cboFirmName = null;
            cbolayoutItem1 = null;
            ccboDataStor = null;
            chkClSw = null;
            chkCommodityF = null;
            CompanyLogoImg = null;
            Crud = null;
            crud = null;
            ctxStFY = null;
            ctxtCompOfficer = null;
            ctxtConnName = null;
            ctxtcorpadd1 = null;
            ctxtcorpadd2 = null;
            ctxtcorpadd3 = null;
            ctxtCustcareId = null;
            ctxtCustcareTele = null;
            ctxtDataServiceN = null;
            ctxtDataSorceName = null;
            ctxtEfy = null;
            ctxtEmailId = null;
            ctxtFadd1 = null;
            ctxtFadd2 = null;
            ctxtFadd3 = null;
            ctxtFirmCode = null;
            ctxtFirmName = null;
            ctxtShortName = null;
            ctxttechEmailId = null;
            ctxtTechTele = null;
            ctxtTeleNo = null;
            Data = null;
            layoutcortAddress = null;
            layoutcortAddress1 = null;
            layoutcortAddress2 = null;
            layoutCustcareId = null;
            layoutCustcareTele = null;
            layoutGroup1 = null;
            layoutItem1 = null;
            layoutItem10 = null;
            layoutItem11 = null;
            layoutItem12 = null;
            layoutItem13 = null;
            layoutItem14 = null;
            layoutItem15 = null;
            layoutItem16 = null;
            layoutItem17 = null;
            layoutItem18 = null;
            layoutItem2 = null;
            layoutItem3 = null;
            layoutItem4 = null;
            layoutItem5 = null;
            layoutItem6 = null;
            layoutItem7 = null;
            layoutItem8 = null;
            layoutItem9 = null;
            layouttechEmailId = null;
            layoutTechTele = null;
            lytConnection = null;
            lytCortAdr = null;
            lytdataSource = null;
            lytgrpDetails = null;
            lytgrpFinYear = null;
            vFormName = null;
            mClient = null;
            mlist = null;
            this.DataContext = null;
        }
        #endregion
    }
}
