/*
 * Loads and shows one client record in the client master screen and handles the client search
 * popup and the screen's tabs. GetData unpacks a compressed record list, copies the first record
 * into the shared contexts and picks combo-box or free-text city and state inputs. A radio-button
 * filter starts an async client search; when the search popup closes with a pick, the selected
 * code goes into the ID boxes and the record is reloaded. Tab handling keeps a form dictionary
 * whose enumeration position doubles as a tab index, and getRecValue sends either a reload or an
 * add/update action to the active tab.
 */
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;



namespace FenraTo.ClientMasterInst

{
    public partial class ClientContainer : BaseControl
    {
        #region dataMethods

        /// <summary>
        /// Only mClientMaster[0] is read. An empty list throws on that index and is logged by the
        /// catch, so the screen stays unchanged.
        /// </summary>
        private void GetData(List<ListContainer> mClientMaster)
        {
            try
            {
                List<ClientInformationSC> obj = DeCompressor.Execute<List<ClientInformationSC>>(mClientMaster[0].ListItem, string.Empty);
               
                // A non-null but empty list changes nothing. Only a null result marks the existing
                // context read-only.
                if (obj != null && obj.Count > 0)
                {


                    // The first record becomes the bound context, and its key fields are copied to
                    // the container header fields as well.
                    ClientInformationContext = obj[0];
                    ClientContainerContext.Backofficeid1 = obj[0].Backofficeid;
                    ClientContainerContext.Fullname1 = obj[0].Fullname;
                    ClientContainerContext.Terminalid1 = obj[0].Terminalid;
                    ClientContainerContext.Branchcode1 = obj[0].Branchcode;
                    ClientContainerContext.CIvrCode = obj[0].cInternalCode;

                    ClientInformationContext.Addressproofper = obj[0].Caddressproofcode;

                    // The comparison is exact and case-sensitive, so "India" or a null country
                    // shows free-text city and state boxes. Only "INDIA" shows the combo boxes.
                    if (ClientInformationContext.Countryper != "INDIA")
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

                    // The correspondence address follows the same rule as the permanent address,
                    // checked separately.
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
                    Clientcode.PanDetail = obj[0].Pancardno;
                    Clientcode.ClientID = obj[0].Backofficeid;

                    // The name box is filled only when a client ID has already been entered or
                    // picked.
                    if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
                        ctxtclientname.Text = obj[0].Fullname;
                }
                else if (obj == null)
                {
                    ClientInformationContext.IsReadOnly = true;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void AddDefaultControl()
        {
            // The new ClientInformation is stored in _ClientInformation before it reaches
            // GenerateForm, so GetData can change its layout items later.
            GenerateForm(FormName.ClientMaster, _ClientInformation = new ClientInformation(_HeadingDetails));
        }

        #endregion

        void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The button's caption becomes the search pattern. For example, "All" is sent as
                // "Refresh", "0-9" is sent unchanged, and "B" becomes "B%".
                string Str = ((ContentControl) sender).Content.ToString();
                if (Str == "All")
                {
                    Str = "Refresh";
                }
                else if (Str == "0-9")
                {
                    Str = "0-9";
                }
                else
                {
                    Str += "%";
                }

                // A new proxy is created for each click, and the completion handler is attached to
                // that new instance.
                _ClientProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += _ClientProxy_getSearchClientCompleted;
                _ClientProxy.getSearchClientAsync(Str, "INST", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // _flagtrue decides whether a pick fills the terminal and PAN boxes. Otherwise
                    // FiredFrom decides between the dummy-client box and the client name and ID
                    // boxes.
                    var val = gcSearch.GridControl.SelectedItem as getSearchData;
                    bool dummyPicked = false;
                    if (_flagtrue)
                    {
                        seTerminalBOID.Text = val.CTERMINALID;
                        ctxtpancardno.Text = val.CPANNUMBER;
                    }
                    else
                    {
                        if (FiredFrom == "DummySetting")
                        {
                            seDummyClient.Text = val.CCLIENTCODE;
                            // FiredFrom is cleared so that the next pick, unless it is set again,
                            // fills the client boxes.
                            FiredFrom = string.Empty;
                            dummyPicked = true;
                        }
                        else
                        {
                            ctxtclientname.Text = val.CCLIENTNAME;
                            seClientBOID.Text = val.CCLIENTCODE;
                        }
                    }


                    // The selected client code is applied to seClientBOID for a client or terminal
                    // pick, not for a dummy one, and the record is reloaded for it.
                    var clientCode = ((getSearchData) gcSearch.GridControl.SelectedItem).CCLIENTCODE;

                    // A dummy pick only fills seDummyClient. Every other pick reloads the current
                    // record with a null record number.
                    if (!dummyPicked)
                    {
                        seClientBOID.Text=clientCode;
                        GetCurrRecord(null, clientCode);
                    }
                    gcSearch.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Closing the popup only hides it, so it can be shown again.
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

             #region CommonCollection
        private void AddCollection(FormName formName, BaseControl userControl)
        {
            // The dictionary is created on first use. Adding a form that is already registered
            // makes Dictionary.Add throw ArgumentException.
            if (_FormCollection == null) _FormCollection = new Dictionary<FormName, BaseControl>();
            _FormCollection.Add(formName, userControl);
        }

        private bool checkForm(FormName formName)
        {
            if (_FormCollection == null) _FormCollection = new Dictionary<FormName, BaseControl>();
            int mIndex = -1;
            // mIndex counts entries in enumeration order, and that count is used as the tab index.
            // For example, a match on the third entry selects tab 2.
            foreach (KeyValuePair<FormName, BaseControl> _formCollection in _FormCollection)
            {
                mIndex = mIndex + 1;
                if (formName == _formCollection.Key)
                {
                    BaseControl baseControl = _FormCollection.Where(uc => uc.Key == formName).FirstOrDefault().Value;
                    // The tab change is queued on the dispatcher. The method returns true before
                    // that change runs.
                    Dispatcher.BeginInvoke(() => MDIContainer.SelectedTabIndex = mIndex);
                    return true;
                }
            }
            return false;
        }
        #endregion

        private void IndClientDet(Int32 CurrentRecordNumber)
        {
            // The header lookup is skipped while a record is being inserted or updated, and also
            // unless Pageload is set.
            if (CurrCRUDState != "Inserted" && CurrCRUDState != "Updated")
            {
                if (Pageload)
                {
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.getIndClientDetCompleted += _ClientProxy_getIndClientDetCompleted;
                    // The lookup uses the text in seClientBOID. The result arrives in
                    // _ClientProxy_getIndClientDetCompleted.
                    _ClientProxy.getIndClientDetAsync(seClientBOID.Text.ToString(), null);
                }
            }
        }

        void _ClientProxy_getIndClientDetCompleted(object sender, getIndClientDetCompletedEventArgs e)
        {
            // The handler detaches itself from the proxy currently held in _ClientProxy, so it
            // does not run again on later calls to that proxy.
            _ClientProxy.getIndClientDetCompleted -= _ClientProxy_getIndClientDetCompleted;
            // The header fields are copied only when ErrorHandle returns true. Here e.Result
            // carries the full name, and the other values come from separate event properties.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true)
            {
                ClientContainerContext.Backofficeid1 = e.Clientcode;
                ClientContainerContext.Fullname1 = e.Result;
                ClientContainerContext.Terminalid1 = e.Termcode;
                ClientContainerContext.Branchcode1 = e.Branchcode;
                ClientContainerContext.CIvrCode = e.CIvrcode;
            }
        }

        #region ControlEvents

        private void getRecValue(Int32 RowValue)
        {
            // The selected tab is expected to be a DocumentPanel, and its content is the active
            // sub-form.
            var TabPanelItem = MDIContainer.SelectedItem as DevExpress.Xpf.Docking.DocumentPanel;
            object MDIActiveContent = TabPanelItem.Content;
            _TabContainer.TabActive = TabPanelItem.IsActive;
            // The CRUD state is published to UserAction before any sub-form is called.
            UserAction.CrudState = CurrCRUDState;
            if (ClientInformationContext != null) Clientcode.ClientFullName = ClientInformationContext.Fullname;

            // When not inserting or updating, the active tab reloads the record for the ID in
            // seClientBOID. A blank ID does nothing.
            if ((CurrCRUDState != "Inserted" && CurrCRUDState != "Updated"))
            {

                // Tabs are told apart by the content's ToString text, which is the full type name
                // for a type that does not override ToString. ClientInformation reloads through
                // GetCurrRecord, and other tabs reload through their own getRecord.
                if (TabPanelItem.Content.ToString() != "FenraTo.ClientMasterInst.ClientInformation")
                {
                    if (!string.IsNullOrWhiteSpace(seClientBOID.Text.ToString()))
                    {
                        ((dynamic)MDIActiveContent).getRecord(0, seClientBOID.Text.ToString());
                    }
                }
                else if (!string.IsNullOrWhiteSpace(seClientBOID.Text.ToString())) GetCurrRecord(0, seClientBOID.Text.ToString());
            }
            else
            {

                // While inserting or updating, the grouping and remisser tabs get the branch code
                // and the minor tab gets the whole context. If the context is null, these tabs
                // fall through to the single-argument AddClick.
                if (TabPanelItem.Content.ToString() == "FenraTo.ClientMasterInst.GroupingDetails" && ClientInformationContext != null)
                {
                    ((dynamic)MDIActiveContent).AddClick(CurrCRUDState.ToString(), ClientInformationContext.Branchcode);
                } else if (TabPanelItem.Content.ToString() == "FenraTo.ClientMasterInst.RemisserDetails1" && ClientInformationContext != null)
                {
                    ((dynamic)MDIActiveContent).AddClick(CurrCRUDState.ToString(), ClientInformationContext.Branchcode);
                }
                else if (TabPanelItem.Content.ToString() == "FenraTo.ClientMasterInst.MinorDetails" && ClientInformationContext != null)
                {
                    ((dynamic)MDIActiveContent).AddClick(CurrCRUDState.ToString(), ClientInformationContext);
                }
                else
                {
                    ((dynamic)MDIActiveContent).AddClick(CurrCRUDState.ToString());
                }

                // The calls above are dynamic and bind at run time. A sub-form without a matching
                // AddClick or getRecord throws, and nothing in this method catches it.
                validation(((dynamic)MDIActiveContent).ToString());
            }
        }


        #endregion
    }
}
