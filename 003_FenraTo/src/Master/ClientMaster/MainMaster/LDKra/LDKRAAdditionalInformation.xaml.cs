/*
 * A user control that shows a 16-column grid of additional client information. The constructor
 * builds the columns first and then picks one load path from the app's current user mode. In mode
 * "I" it loads lookup rows and unlocks every column for editing. With a blank mode and a client
 * code set, it fetches that client's saved rows. Both loads call the master service
 * asynchronously, and their callbacks set the grid's ItemsSource when the result arrives.
 */
using AppControls;
using System;
using System.Windows.Controls;
using FenraTo.LDErrorWriter;
using System.Reflection;
using FenraTo.MasterProxy;
using System.Windows;

namespace FenraTo.Master.ClientMaster.MainMaster.LDKra
{
    public partial class LDKRAAdditionalInformation :BaseControl, IBaseControl
    {
        #region Declaration
        App app = (App)Application.Current;
        /// <summary>
        /// Copied from the app's Current_UserMode in the constructor, and read only there.
        /// </summary>
        public string lc_Mode = string.Empty;
        #endregion

        #region Constructor
        public LDKRAAdditionalInformation()
        {
            try
            {
                // Set before InitializeComponent, so this setting is in place before the control's
                // content loads.
                base.AllowMultipleInstance = false;
                InitializeComponent();
                // Must run before FillGridCombo, whose callback indexes Columns 0 to 15 and needs
                // all sixteen to exist.
                GridColumnGenerator();

                lc_Mode = app.Current_UserMode;
                // Mode "I" is not blank, so at most one of the two loads below ever runs; any
                // other non-blank mode runs neither and leaves the grid empty.
                if (lc_Mode == "I")
                {
                    // Cleared now because the lookup rows replace it only when the async callback
                    // fires.
                    grdAdditionalInform.ItemsSource = null;
                    FillGridCombo();
                }

                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region GetOldDetailsForKra
        /// <summary>
        /// Fetches rows for the given client code; the grid is assigned only when ErrorHandle and
        /// Execute both return true and the list is not null, otherwise it keeps its current
        /// contents.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                MasterServiceClient client = ServiceFactory.CreateMasterClient();
                client.getAdditionalInformCompleted += (src, e) =>
                {
                    System.Windows.Controls.Control objNotify = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", objNotify))
                    {
                        if (DeCompressor.Execute(e.Result, out System.Collections.Generic.List<Model.AdditionalinformSC> lc_grid, false, "", ""))
                        {
                            if (lc_grid != null)
                            {
                                grdAdditionalInform.ItemsSource = (lc_grid == null ? null : lc_grid);
                            }

                        }
                    }
                };
                // Returns at once; the handler attached above runs when the service replies.
                client.getAdditionalInformAsync(tcClientCode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GridColumnGenerator
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox objGridControl = new SearchBox();
                string lcHeader = string.Empty;
                string lcWidth = string.Empty;
                string lcType = string.Empty;
                string lcName = string.Empty;
                string lcIsReadOnly = string.Empty;
                string lcVisible = string.Empty;

                // Each pipe-separated string holds 16 entries, and position n in every string
                // describes the same column; for example, entry 3 is "Update Code", width 120,
                // type C, name CUPDATECD.
                lcHeader = "Holder|Sr.No.|Update Code|UID/DIN|PAN No.|Name|Relation|Political Connection|ID Proof|Address 1|Address 2|Address 3|Country|State|City|Pin Code";
                lcWidth = "80|80|120|120|120|75|120|160|100|100|100|100|90|90|65|100";//Holder, SrNo, UpdateCd,UIDDIN,PANNO,Name,Relation,Poli,IDPROOF,ADD1,ADD2,ADD3,Cou,State,City,Pincode
                lcType = "N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcName = "CHOLDER|CSRNO|CUPDATECD|CUIDDIN|CPANNO|CNAME|CRELATION|CPOLITICALCON|CIDPROOF|CADDRESS1|CADDRESS2|CADDRESS3|CCOUNTRY|CSTATE|CCITY|CPINCODE";
                lcIsReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                objGridControl.Generate(lcHeader, lcName, lcIsReadOnly, lcWidth, lcType, lcVisible, this.grdAdditionalInform, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region FillGridCombo
        /// <summary>
        /// No try block here, so a failure creating or calling the client goes to the caller's
        /// catch. During construction, that is the constructor's catch.
        /// </summary>
        public void FillGridCombo()
        {
            MasterServiceClient client = ServiceFactory.CreateMasterClient();
            client.getAddnlGridLookupCompleted += (src, e) =>
            {
                System.Windows.Controls.Control objNotify = null;
                if (DeCompressor.ErrorHandle(e.Error, "", objNotify))
                {
                    if (DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, out System.Collections.Generic.List<Model.ListContainer> lc_grid, false, "", ""))
                    {
                        // Takes the ListItem of the container at index 7, so the result must hold
                        // at least eight containers.
                        grdAdditionalInform.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.tblld>>(lc_grid[7].ListItem, "");
                        // Runs for i = 0 through 15, which is the sixteen columns built by
                        // GridColumnGenerator.
                        for (int i = 0; !(i > 15); i++)
                        {
                            grdAdditionalInform.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                      }

                }
            };
            client.getAddnlGridLookupAsync();
        }
        #endregion

        #region Dispose
        public void Dispose()
        {

        }

        #endregion

        #region GetTitle,DefaultFocusableControl
        /// <summary>
        /// Returns an empty title for the host.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Returns no control for default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion
    }
}
