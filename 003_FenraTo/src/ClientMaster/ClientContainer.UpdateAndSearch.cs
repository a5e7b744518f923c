/*
 * Handles the replies from the master-data service proxy for the client master screen, and the
 * popup search that picks a client. After an insert, update or delete finishes, the update
 * callback resets the screen's read-only and edit state for the operation recorded in
 * CurrCRUDState, then commits the CRUD transaction, or cancels it on error. Searches go through
 * the popup grid: its selection either fills the terminal and PAN fields, starts a dummy-client
 * lookup that chains into getEditRecAsync, or loads the chosen record through GetData into the
 * shared ClientInformationContext and ClientContainerContext. Each request replaces _ClientProxy
 * with a new proxy and subscribes its completion handler before the async call, and several
 * handlers unsubscribe themselves from whatever _ClientProxy holds when they run.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using TalteTra;
using FenraTo.ClientMaster;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Printing;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Docking;
using DevExpress.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Data.TreeList;
using DevExpress.Xpf.Core;
using DevExpress.Office.Utils.Internal;
using DevExpress.Utils.Native;
using DevExpress.Xpf.Grid;

namespace FenraTo.ClientMaster
{
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region AfterOperationUpdate's Nucleus
        /// <summary>
        /// Clears IsLoading first so the busy indicator goes away on every path. The reset runs
        /// only when ErrorHandle returns true. A false result cancels the transaction, and an
        /// exception also cancels it and writes the error log.
        /// </summary>
        void _ClientProxy_ClientMasterUpdateCompleted(object sender, ClientMasterUpdateCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // A blank or whitespace result counts as success. Any returned text skips the
                    // whole reset but still reaches the clearing of _OldClientCode below.
                    if (string.IsNullOrWhiteSpace(e.Result))
                    {
                        MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, false);
                        MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, false);
                        seClientBOID.IsEnabled = true;
                        seClientBOID.Text = string.Empty;
                        lytgrpheading.Header = "Client Details - View Mode";
                        // The text is built from CurrCRUDState, for example "Updated" gives
                        // "Record Updated Successfully". string.Format has no placeholders here,
                        // so it returns the joined string unchanged.
                        var r = MessageHelper.Show(string.Format("Record " + CurrCRUDState + " Successfully"));
                        // The follow-up state changes run only when the user answers Ok. The
                        // search box was already re-enabled and cleared above, whatever the
                        // answer.
                        if (r == AppControls.ErrorWindow.Result.Ok)
                        {
                            seClientBOID.IsReadOnly = false;
                            seTerminalBOID.IsReadOnly = false;
                            seDummyClient.IsEnabled = false;
                            seDummyClient.Text = string.Empty;
                            
                            // Every branch calls CommitTransaction before CancelFunc. An insert
                            // reloads the details using the back-office id still in
                            // txtBackofficid, and only then clears CurrCRUDState.
                            if (CurrCRUDState.ToString() == "Inserted")
                            {
                                getClDetails(_ClientInformation.txtBackofficid.Text);
                                CurrCRUDState = string.Empty;
                                this.CRUD.CommitTransaction();
                                this.CRUD.CancelFunc();  
                            }
                            else if (CurrCRUDState.ToString() == "Updated")
                            {
                                // The selected tab's content is typed dynamic. The
                                // ClientInformation tab is locked through its context, and any
                                // other tab through an IsReadOnly() method bound at run time. If
                                // that binding fails it throws, and the catch below cancels the
                                // transaction.
                                var doc = MDIContainer.SelectedItem as DocumentPanel;
                                dynamic ctrl = doc.Content;

                                // Compares the text from ToString() with the fully qualified type
                                // name string.
                                if (ctrl.ToString() == "FenraTo.ClientMaster.ClientInformation")                                
                                    ClientInformationContext.IsReadOnly = true;
                                else
                                    ctrl.IsReadOnly();

                                // Reloads before CurrCRUDState is cleared, then locks the id and
                                // branch fields and detaches the child's context, so the form
                                // returns to view mode.
                                getClDetails(_ClientInformation.txtBackofficid.Text);
                                CurrCRUDState = string.Empty;
                                _ClientInformation.txtBackofficid.IsReadOnly = true;
                                _ClientInformation.leBranchCode.IsReadOnly = true;
                                _ClientInformation.ClientInformationContext = null;
                                _CtrlPressed = true;
                                this.ReadOnlyTrue();
                                // Moves the container back to its first tab after the lock-down.
                                MDIContainer.SelectedTabIndex = 0;
                                this.CRUD.CommitTransaction();
                                this.CRUD.CancelFunc();                                
                            }
                            else if (CurrCRUDState.ToString() == "Deleted")
                            {
                                // A delete does not reload anything. It clears the five header
                                // summary boxes in one chained assignment instead.
                                UserAction.SaveFlag = false;
                                CurrCRUDState = string.Empty;
                                _ClientInformation.txtBackofficid.IsReadOnly = true;
                                _ClientInformation.leBranchCode.IsReadOnly = true;                                
                                _ClientInformation.ClientInformationContext = null;
                                txtClientCode.Text = txtFullName.Text = txtTerminalid.Text = txtBranchCode.Text = txtIvrCode.Text = string.Empty;
                                _CtrlPressed = true;                             
                                this.CRUD.CommitTransaction();
                                this.CRUD.CancelFunc();
                            }
                            // Runs after any of the three branches, and also when CurrCRUDState
                            // holds some other value.
                            EnableControls(false);
                     }
                    }
                    // Reached whenever ErrorHandle passes, even for a non-blank result, so the
                    // next load does not inherit a previous client code.
                    _OldClientCode = string.Empty;
                }
                else
                {
                    this.CRUD.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                this.CRUD.CancelTransaction();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Shows the uploader's error text in the standard message box.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }       

        #region Search
        /// <summary>
        /// Callback for ClientMasterInfoAsync. It returns at once while the container is closing
        /// and leaves the handler attached in that case. Otherwise it detaches itself from the
        /// current _ClientProxy. The user state "Dummy" marks requests started from the
        /// dummy-setting choice in gcSearch_SearchDone.
        /// </summary>
        void _ClientProxy_ClientMasterInfoCompleted(object sender, ClientMasterInfoCompletedEventArgs e)
        {
            if (isClosing)
                return;
            _ClientProxy.ClientMasterInfoCompleted -= new EventHandler<ClientMasterInfoCompletedEventArgs>(_ClientProxy_ClientMasterInfoCompleted);
            if (e.Error == null)
            {
                List<Model.ListContainer> pClientMaster = null;
                // Goes on only if ErrorHandle accepts the error and the result unpacks into a
                // ListContainer list. The first container's ListItem then holds the client rows.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out pClientMaster))
                {
                    // Dummy path: copies the in-person verification, contact type, verification
                    // date and UCC category from the first returned row onto the open
                    // ClientInformation context. It then asks getEditRecAsync for the dummy client
                    // code, sending the same "Dummy" state.
                    if (Convert.ToString(e.UserState) == "Dummy")
                    {
                        var clDetails = DeCompressor.Execute<List<ClientInformationSC>>(pClientMaster[0].ListItem, "");

                        if (clDetails != null && clDetails.Count > 0)
                        {
                            if (ClientInformationContext != null)
                            {
                                _ClientInformation.ClientInformationContext.Inpersonveri = clDetails[0].Inpersonveri;
                                _ClientInformation.ClientInformationContext.Contacttype = clDetails[0].Contacttype;
                                _ClientInformation.ClientInformationContext.Personverificationdate = clDetails[0].Personverificationdate;
                                _ClientInformation.ClientInformationContext.checkucccategoryforNRI = clDetails[0].Uccclientcategory;
                            }


                        }
                        // IsLoading is set back to true here because another call follows.
                        // Clearing it is left to the getEditRec handler.
                        base.IsLoading = true;
                        _ClientProxy = ServiceFactory.CreateMasterClient();
                        _ClientProxy.getEditRecCompleted += new EventHandler<getEditRecCompletedEventArgs>(_ClientProxy_getEditRecCompleted);
                        _ClientProxy.getEditRecAsync(0, seDummyClient.Text, Convert.ToString(e.UserState));
                    }
                    else
                    {
                        // Any other user state loads the record into the form, and _RecordChange
                        // is reset after that load.
                        GetData(pClientMaster);
                        _RecordChange = false;
                    }
                }
            }
            else
            {
                // On a service error the message is shown and loading stops. A code left in the
                // search box is cleared along with the displayed name.
                MessageHelper.Show(e.Error.Message);
                base.IsLoading = false;
                if (!string.IsNullOrWhiteSpace(seClientBOID.Text) && seClientBOID != null)
                {
                    seClientBOID.Text = string.Empty;
                    ClientContainerContext.Fullname1 = string.Empty;
                    base.IsLoading = false;
                }
            }
        }
        /// <summary>
        /// Unpacks the first container's ListItem into ClientInformationSC rows and uses only row
        /// 0. It becomes ClientInformationContext, and its Clientcode is stored in _OldClientCode.
        /// The header fields are copied into ClientContainerContext.
        /// </summary>
        private void GetData(List<ListContainer> mClientMaster)
        {
            try
            {
                base.IsLoading = false;
                List<ClientInformationSC> pClientMaster = DeCompressor.Execute<List<ClientInformationSC>>(mClientMaster[0].ListItem, "");
                if (pClientMaster != null && pClientMaster.Count > 0)
                {
                    ClientInformationContext = pClientMaster[0];
                    _OldClientCode = ClientInformationContext.Clientcode;
                    ClientContainerContext.Backofficeid1 = pClientMaster[0].Backofficeid;
                    ClientContainerContext.Fullname1 = pClientMaster[0].Fullname;
                    ClientContainerContext.Terminalid1 = pClientMaster[0].Terminalid;
                    ClientContainerContext.Branchcode1 = pClientMaster[0].Branchcode;
                    ClientContainerContext.CIvrCode = pClientMaster[0].cInternalCode;
                    ClientInformationContext.Addressproofper = pClientMaster[0].Caddressproofcode;
                    ClientInformationContext.checkucccategoryforNRI = pClientMaster[0].Uccclientcategory;
                    // The minor box is ticked only for an exact "Y". Any other value, null
                    // included, unticks it.
                    _ClientInformation.chkminor1.IsChecked = pClientMaster[0].cMinoraccount == "Y" ? true : false;
                    // Permanent address: any country that is not exactly "INDIA" shows the
                    // free-text city and state boxes and hides the combos. The test is
                    // case-sensitive, so "India" or null also get the text boxes.
                    if (ClientInformationContext != null && ClientInformationContext.Countryper != "INDIA")
                    {
                        _ClientInformation.lytCitycmb.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytCitytxt.Visibility = Visibility.Visible;
                        _ClientInformation.lytStatecmb.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytStatetxt.Visibility = Visibility.Visible;

                    }
                    else
                    {
                        _ClientInformation.lytCitycmb.Visibility = Visibility.Visible;
                        _ClientInformation.lytCitytxt.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytStatecmb.Visibility = Visibility.Visible;
                        _ClientInformation.lytStatetxt.Visibility = Visibility.Collapsed;
                    }
                    // The same switch for the correspondence address, driven by Countrycor.
                    if (ClientInformationContext.Countrycor != "INDIA")
                    {
                        _ClientInformation.lytCorCitycmb.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytCorCitytxt.Visibility = Visibility.Visible;
                        _ClientInformation.lytCorStatecmb.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytCorStatetxt.Visibility = Visibility.Visible;

                    }
                    else
                    {
                        _ClientInformation.lytCorCitycmb.Visibility = Visibility.Visible;
                        _ClientInformation.lytCorCitytxt.Visibility = Visibility.Collapsed;
                        _ClientInformation.lytCorStatecmb.Visibility = Visibility.Visible;
                        _ClientInformation.lytCorStatetxt.Visibility = Visibility.Collapsed;
                    }

                    // The PAN and back-office id are also copied onto Clientcode.
                    Clientcode.PanDetail = pClientMaster[0].Pancardno;
                  
                    Clientcode.ClientID = pClientMaster[0].Backofficeid;
                    // Only when the search box holds a code: the name is set again, and an empty
                    // first name takes the full name. For example, Firstname "" with Fullname "A
                    // B" becomes Firstname "A B".
                    if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
                    {
                        ClientContainerContext.Fullname1 = pClientMaster[0].Fullname;
                        if (string.IsNullOrEmpty(pClientMaster[0].Firstname))
                        {
                            pClientMaster[0].Firstname = pClientMaster[0].Fullname;
                        }
                    }
                    // Collapses the details group once a record is shown.
                    ClientMasterDetails.IsExpanded = false;   
                }
                else if (pClientMaster == null)
                {
                    ClientInformationContext.IsReadOnly = true;
                }               
                // The focus move is queued on the dispatcher, so it runs after this handler
                // returns instead of in the middle of the update.
                this.Dispatcher.BeginInvoke(() => { seClientBOID.Focus(); });
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Turns the clicked radio button's content into a search filter. "All" becomes "Refresh",
        /// "0-9" is sent as is, and any other label gets "%" added, so "A" becomes "A%". Each click
        /// creates a new proxy and shows the loading panel before the async call.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string pCurrentCharacter = ((ContentControl)sender).Content.ToString();
                if (pCurrentCharacter == "All")
                {
                    pCurrentCharacter = "Refresh";
                }
                else if (pCurrentCharacter == "0-9")
                {
                    // This assignment exists only to keep "0-9" out of the branch that adds "%".
                    pCurrentCharacter = "0-9";
                }
                else
                {
                    pCurrentCharacter += "%";
                }
                _ClientProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getSearchClientAsync(pCurrentCharacter, "", null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Empties the grid and hides the loading panel before it parses anything. If ErrorHandle
        /// or Execute fails, the grid stays empty with no message.
        /// </summary>
        private void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<Model.getSearchData> pSearchdata = new List<Model.getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out pSearchdata))
                {
                    // An empty result shows a notice and keeps the grid empty. Otherwise the list
                    // becomes the popup's items.
                    if (pSearchdata.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = "";
                        return;
                    }
                    gcSearch.ItemsSource = pSearchdata;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the popup finishes, and acts only when completedWork is true. With _flagtrue
        /// set, the selected row fills the terminal and PAN boxes. In DummySetting mode a Yes
        /// answer starts a "Dummy" info request, which is handled in the info callback. In any
        /// other case the row's code and name go into the search box.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Model.getSearchData pRowSelected = gcSearch.GridControl.SelectedItem as Model.getSearchData;
                    if (_flagtrue)
                    {
                        seTerminalBOID.Text = pRowSelected.CTERMINALID;
                        ctxtpancardno.Text = pRowSelected.CPANNUMBER;
                    }
                    else
                    {
                        if (FiredFrom == "DummySetting")
                        {                            
                            var result = MessageHelper.Show("Would you like to apply the Dummy Client setting", "Dummy Setting", MsgBoxBtnType.YesNo);
                            if (result == AppControls.ErrorWindow.Result.Yes)
                            {
                                base.IsLoading = true;                       
                                _ClientProxy = ServiceFactory.CreateMasterClient();
                                _ClientProxy.ClientMasterInfoCompleted += new EventHandler<ClientMasterInfoCompletedEventArgs>(_ClientProxy_ClientMasterInfoCompleted);
                                _ClientProxy.ClientMasterInfoAsync(null, pRowSelected.CCLIENTCODE, "", "Dummy");
                                if (pRowSelected != null)
                                    seDummyClient.Text = pRowSelected.CCLIENTCODE;

                            }                           
                        }
                        else
                        {
                            if (pRowSelected != null)
                            {
                                ClientContainerContext.Fullname1 = pRowSelected.CCLIENTNAME;
                                seClientBOID.Text = pRowSelected.CCLIENTCODE;
                            }
                        }
                    }
                    // This if controls the one below it. For every mode except DummySetting,
                    // including the _flagtrue path, the selected row's client code is loaded
                    // through GetCurrRecord.
                    if (FiredFrom != "DummySetting")
                    if (gcSearch.GridControl.SelectedItem != null)
                    {
                        string Clientcode = (gcSearch.GridControl.SelectedItem as Model.getSearchData).CCLIENTCODE;
                        GetCurrRecord(null, Clientcode);                        
                    }
                    // Hides the popup in every completed case. Setting completedWork to false
                    // changes only the local parameter.
                    gcSearch.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Closing the popup only hides it, so the same grid can be shown again.
        /// </summary>
        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                if (gcSearch != null)
                    this.gcSearch.Hide();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region User Control Management
        /// <summary>
        /// Builds the ClientInformation control and registers it as the ClientMaster form.
        /// </summary>
        private void AddDefaultControl()
        {
            CreateClientInformation();            
            GenerateForm(FormName.ClientMaster, _ClientInformation);            
        }

        /// <summary>
        /// Creates the dictionary on first use. Dictionary.Add throws ArgumentException for a key
        /// that already exists, so each FormName can be added only once.
        /// </summary>
        private void AddCollection(FormName formName, AppControls.BaseControl userControl)
        {
            if (_FormCollection == null)
                _FormCollection = new Dictionary<FormName, AppControls.BaseControl>();

            _FormCollection.Add(formName, userControl);
        }
        
        /// <summary>
        /// Returns true when formName is already a key in _FormCollection, and false otherwise,
        /// including when the collection has just been created empty.
        /// </summary>
        private bool checkForm(FormName formName)
        {
            AppControls.BaseControl userControl;
            if (_FormCollection == null)
                _FormCollection = new Dictionary<FormName, AppControls.BaseControl>();
            int mIndex = -1;
            foreach (KeyValuePair<FormName, AppControls.BaseControl> form in _FormCollection)
            {
                mIndex++;
                if (formName == form.Key)
                {
                    userControl = _FormCollection.Where(p => p.Key == formName).FirstOrDefault().Value;
                    this.Dispatcher.BeginInvoke(() =>
                    {
                    });
                    return true;
                }
            }
            return false;
        }
        #endregion
        #region  Individual Client Details       

        /// <summary>
        /// Requests the client summary for the code in the search box. It does so only while no
        /// insert or update is pending and Pageload is true.
        /// </summary>
        private void IndClientDet(int CurrentRecordNumber)
        {
            if (CurrCRUDState != "Inserted" && CurrCRUDState != "Updated" && Pageload)
            {
                _ClientProxy = ServiceFactory.CreateMasterClient();
                _ClientProxy.getIndClientDetCompleted += new EventHandler<getIndClientDetCompletedEventArgs>(_ClientProxy_getIndClientDetCompleted);
                _ClientProxy.getIndClientDetAsync(seClientBOID.Text.ToString(), null);
            }
        }
        /// <summary>
        /// Detaches itself, then copies the returned code, name (Result), terminal, branch and IVR
        /// code into ClientContainerContext, but only if ErrorHandle passes.
        /// </summary>
        void _ClientProxy_getIndClientDetCompleted(object sender, getIndClientDetCompletedEventArgs e)
        {
            _ClientProxy.getIndClientDetCompleted -= new EventHandler<getIndClientDetCompletedEventArgs>(_ClientProxy_getIndClientDetCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                ClientContainerContext.Backofficeid1 = e.Clientcode;
                ClientContainerContext.Fullname1 = e.Result;
                ClientContainerContext.Terminalid1 = e.Termcode;
                ClientContainerContext.Branchcode1 = e.Branchcode;
                ClientContainerContext.CIvrCode = e.CIvrcode;
            }
        }
        #endregion      
    }
}
