/*
 * Looks up a client by code, loads that client's user-defined field values from the master
 * service, lets the user edit them and sends them back. The constructor registers shortcut info,
 * wires the search dialog and the CRUD toolbar callbacks, and then asks the service for label
 * identifiers. When the labels arrive, text editors are built, bound and locked read-only in two
 * layout groups. A client code, typed or picked in the search dialog, triggers a fetch whose first
 * record becomes the form's data. Edit unlocks the editors and Save posts that record. Every
 * service call creates a fresh client in the shared mClient field and subscribes one completion
 * handler, which removes itself from whatever client mClient holds when it runs.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.ClientMaster;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
namespace FenraTo.Master.ClientMaster.SplitModification
{
    public partial class ClientUserDefinedModification : BaseControl, IBaseControl
    {
        #region Properties

        /// <summary>
        /// Typed view over LayoutRoot.DataContext; the getter casts, so it expects the context to
        /// hold a UserdefinedDetailsSC, as assigned by mClient_getUserdefinedModirecCompleted.
        /// </summary>
        public UserdefinedDetailsSC UserDefineDetailContext
        {
            get { return (UserdefinedDetailsSC)this.LayoutRoot.DataContext; }
            set { this.LayoutRoot.DataContext = value; }
        }

        #endregion

        #region Declarations

        /// <summary>
        /// Its public properties are reflected in BindingProperty, so a generated editor is bound
        /// only when a property named "Userdefine" plus its position exists on UserDefine.
        /// </summary>
        UserDefine userDefine = new UserDefine();
        /// <summary>
        /// Replaced by a new client on every service call; Dispose aborts and unhooks only the
        /// client held here at that moment.
        /// </summary>
        MasterServiceClient mClient = null;
        LDSearchWindow gcSearch = new LDSearchWindow();
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Set to "Updated" by the toolbar's edit callback and cleared in Dispose; the fetch
        /// handler decides read-only from UserAction.CrudState, not from this field.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Filled by the fetch handler; Save sends element 0, so a record must have been fetched
        /// before saving.
        /// </summary>
        List<UserdefinedDetailsSC> mClientMaster = null;
        #endregion

        #region Constructor

        public ClientUserDefinedModification()
        {
            try
            {
                // InitializeComponent must run before the calls below, because they use named XAML
                // elements such as prgrBar, crud and ShortcutKeyInfo.
                AllowMultipleInstance = false;
                this.InitializeComponent();
                this.ShortCutBind();
                this.prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                gcSearch.SearchDone += gcSearch_SearchDone;
                gcSearch.Closed += gcSearch_Closed;
                gcSearch.Title = "Account Search";
                CrudNavigation();
                // Runs last and only starts an asynchronous request; the editors appear later,
                // when mClient_getLabelidentifierCompleted handles the reply.
                AddLabelIdentifier();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events

        #region gcSearch Events


        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Only acts when the dialog's current row is a client list item; otherwise the
                    // dialog stays open and nothing is fetched.
                    getClientlisttable accountMaster = gcSearch.GridControl.CurrentItem as getClientlisttable;
                    if (accountMaster != null)
                    {
                        // "OOWNCODE" must match a field name passed in strColumnField by
                        // GridColumnGenerator, or no value is read from the focused row.
                        string _cClientcode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        LayoutRoot.DataContext = _cClientcode;
                        txtClientcode.Text= _cClientcode;
                        FetchingRecord(_cClientcode);
                        gcSearch.Hide();
                        completedWork = false;
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region LdSearch Event
        /// <summary>
        /// The checked radio button's text becomes the filter, and "All" is sent as "Refresh"; rows
        /// come back in mClient_getSearchMasterCompleted.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string filtertype = ((ContentControl)sender).Content.ToString();
                int nMasterCode = 58;
                if (filtertype == "All")
                    filtertype = "Refresh";
                mClient = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                mClient.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>
                (mClient_getSearchMasterCompleted);
                // The numeric arguments are passed unchanged, with an empty string and no user
                // state.
                mClient.getSearchMasterAsync(nMasterCode, filtertype, 1381, "", null);
            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Crud Operations

        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Removing before adding keeps exactly one subscription across repeated searches;
                // without the removal, each search would add one more handler and a single radio
                // click would start several requests.
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                // Columns are regenerated before every showing of the dialog.
                GridColumnGenerator();
                gcSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                string ccode = string.Empty;
                base.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();

                mClient.UpdateUserdefinedrecCompleted += new EventHandler<UpdateUserdefinedrecCompletedEventArgs>(mClient_UpdateUserdefinedrecCompleted);
                // If no record has been fetched, mClientMaster is null, the indexer throws, and
                // the catch clears IsLoading and logs the error.
                mClient.UpdateUserdefinedrecAsync(txtClientcode.Text, mClientMaster[0], null);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Exact, case-sensitive comparison against a fixed list of firm numbers; a match
                // blocks editing with a message before any editor is unlocked.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }
                // Editors are unlocked only when a client code is present; otherwise the user is
                // told and the CRUD control's transaction is committed.
                if (!string.IsNullOrEmpty(txtClientcode.Text))
                {
                    base.IsLoading = false;
                    UserDefineReadOnly(false);
                }
                else
                {
                    MessageHelper.Show("No record selected for Edit");
                    crud.CommitTransaction();
                }

            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            // A blank or whitespace code shows a prompt tied to the code box; any other text is
            // fetched as typed.
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);

            else
            {
                FetchingRecord(txtClientcode.Text);
            }
        }

        private void txtClientcode_LostFocus(object sender, ValidationEventArgs e)
        {
        }
        #endregion
        #endregion

        #region Methods

        private void CtxtClientnotes_PopupClosed(object sender, ClosePopupEventArgs e)
        {

        }

        public void AddLabelIdentifier()
        {
            // IsLoading stays true until the label handler clears it.
            base.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getLabelidentifierCompleted += new EventHandler<getLabelidentifierCompletedEventArgs>(mClient_getLabelidentifierCompleted);
            mClient.getLabelidentifierAsync(null);
        }

        private void FetchingRecord(string cclientcode)
        {
            try
            {
                // IsLoading is cleared by the completion handler, or here in the catch if the call
                // cannot be started.
                base.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getUserdefinedModirecCompleted += new EventHandler<getUserdefinedModirecCompletedEventArgs>(mClient_getUserdefinedModirecCompleted);
                mClient.getUserdefinedModirecAsync(cclientcode, null);
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Grid Fetching


        private void GridColumnGenerator()
        {
            try
            {
                // Clearing first keeps repeated searches from stacking duplicate columns.
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                string strColumnname = string.Empty;
                string strColumnwidth = string.Empty;
                string strColumnAlign = string.Empty;
                string strColumnField = string.Empty;
                string strValidate = string.Empty;
                string strColumnVisible = string.Empty;
                // The pipe-separated strings are matched by position, so the Nth caption pairs
                // with the Nth field name; "Client Code" maps to "OOWNCODE", the field read in
                // gcSearch_SearchDone.
                strColumnname = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                strColumnField = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                strColumnwidth = "100|250|100|120|100|100|100|100";
                strColumnAlign = "C|C|C|C|C|C|C|C";
                strValidate = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                strColumnVisible = "Y|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(strColumnname, strColumnField, strValidate, strColumnwidth, strColumnAlign, strColumnVisible, gcSearch.GridControl, ""
                    , false, "", "");
            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Generic methods

        private void ShortCutBind()
        {
            List<tbllds> mList = new List<tbllds>();
            // Only the Edit row carries a fourth value.
            mList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLIENTMASTER" });
            mList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            mList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            mList.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(mList, false);
        }

        #endregion

        #region CrudNavigation

        private void CrudNavigation()
        {
            // Each toolbar callback forwards to the matching handler with null arguments and
            // returns true at once. Because the handlers start asynchronous work, true means the
            // action was started, not that it finished.
            _CurrCRUDControl = crud;
            crud.EditFunc = () =>
            {
                // Set before forwarding, so the state is already "Updated" when the edit handler
                // runs.
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            crud.CancelFunc = () =>
            {
                // Cancel re-enables code entry and the OK button; it does not lock the
                // user-defined editors again.
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        private void DynamicClass(IList<GetLabelidentifierSC> _LabelName)
        {
            // Builds one layout item per label. Items 1 to 15 go into the first group and the rest
            // into the second; with 20 labels, items 16 to 20 land in grpUserDefined2.
            userDefine.Fieldcollection = getDynamicCollection(_LabelName);
             // The negative vertical margins pull the stacked items closer together.
             LayoutGroup dynamicgroup = new LayoutGroup() { Orientation = Orientation.Vertical, Margin = new System.Windows.Thickness(0, -5, 0, -5) };
             LayoutGroup dynamicgroup2 = new LayoutGroup() { Orientation = Orientation.Vertical, Margin = new System.Windows.Thickness(0, -5, 0, -5) }; 
            int i = 1;
            foreach (MyStructure field in userDefine.Fieldcollection)
            {
                LayoutItem li = new LayoutItem() { Label = field.DisplayName };
                Control c = GenerateField(field) as Control;                
                BindingProperty(field.PropertyName, c);
                li.Content = c;
                // The cast holds because getDynamicCollection gives every field the String type,
                // for which GenerateField returns a TextEdit.
                if (i == 14)//To Change the length of User Define 14- User Defined 14
                {
                    ((DevExpress.Xpf.Editors.TextEdit)c).MaxLength = 50;
                }
               
               if(i <= 15) { dynamicgroup.Children.Add(li); }
                else {
                    dynamicgroup2.Children.Add(li);
                }                
                i++;
            }
           
           // The groups are appended, not replaced, so running this a second time would show a
           // second set of editors.
           grpUserDefined.Children.Add(dynamicgroup);
            grpUserDefined2.Children.Add(dynamicgroup2);
        }

        private void BindingProperty(string propertyName, Control control)
        {
            // The binding path is resolved against the editor's inherited DataContext. After a
            // fetch this is the mClientMaster list, and WPF resolves the path on the current item
            // of the list's default view, which is the first record.
            Type type = userDefine.GetType();
            PropertyInfo[] p = type.GetProperties();
            // A name with no matching property gives null, and the control is left unbound.
            var pi = p.Where(prop => prop.Name == propertyName).FirstOrDefault();
            if (pi != null)
            {
                var b = new Binding(pi.Name);
                // TwoWay binding writes edits back into the fetched record, which Save then sends
                // as mClientMaster[0].
                b.Mode = BindingMode.TwoWay;
                if (control.GetType() == typeof(DevExpress.Xpf.Editors.TextEdit))
                {
                    control.SetBinding(DevExpress.Xpf.Editors.TextEdit.TextProperty, b);
                }
                else
                        control.SetBinding(DevExpress.Xpf.Editors.TextEdit.TextProperty, b);

            }
        }

        /// <param name="_LabelName">List of Label Field Name in Database</param>
        /// <returns>Return a list of Dynamic Fields</returns>
        private List<MyStructure> getDynamicCollection(IList<Model.GetLabelidentifierSC> _LabelName)
        {
            // Field names depend only on the order of the labels: the label at index 2 binds to
            // "Userdefine3", and a label text "Label Identifier - 3" is shown as "User Defined 3".
            // Nlabelnumber is not consulted here.
            List<MyStructure> _fields = new List<MyStructure>();

            for (int i = 0; i <= _LabelName.Count - 1; i++)
            {
                _fields.Add(new MyStructure() { DisplayName = _LabelName != null ? _LabelName[i].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined " + (i + 1), DisplayType = DataType.String, PropertyName = "Userdefine" + (i + 1) });
            }
            return _fields;
        }

        private object GenerateField(MyStructure field)
        {
            // Only DateTime fields get a date editor; every other type, including all fields made
            // by getDynamicCollection, gets a TextEdit.
            if (field.DisplayType == DataType.DateTime) return new DateEdit() { };
            else
                return new TextEdit();
        }



        #endregion
        #region Events

        void mClient_UpdateUserdefinedrecCompleted(object sender, UpdateUserdefinedrecCompletedEventArgs e)
        {
            this.IsLoading = false;
            mClient.UpdateUserdefinedrecCompleted -= mClient_UpdateUserdefinedrecCompleted;
            // When ErrorHandle accepts the result, the user sees a confirmation and the editors
            // are locked again; otherwise the CRUD control's transaction is cancelled and the
            // editors stay as they are.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record updated Successfully", "Confirmation", txtClientcode);
                base.IsLoading = false;
                UserDefineReadOnly(true);
            }
            else
            {
                crud.CancelTransaction();
            }
        }


        void mClient_getLabelidentifierCompleted(object sender, getLabelidentifierCompletedEventArgs e)
        {
            List<GetLabelidentifierSC> labelList = null;
            // Unsubscribing first keeps a later call on the same client from running this handler
            // twice.
            mClient.getLabelidentifierCompleted -= mClient_getLabelidentifierCompleted;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out labelList))
                {
                    var _mLabelName = new Model.GetLabelidentifierSC();
                    // Copies only the label text and number into fresh objects before the editors
                    // are built.
                    IList<GetLabelidentifierSC> _mLabelidentifier = new List<GetLabelidentifierSC>();
                    for (int index = 0; index < labelList.Count; index++)
                    {
                        _mLabelidentifier.Add(new Model.GetLabelidentifierSC()
                        {
                            Labelidentifier = labelList[index].Labelidentifier,
                            Nlabelnumber = labelList[index].Nlabelnumber
                        });
                    }
                    DynamicClass(_mLabelidentifier);
                    // The editors start locked because no client record has been loaded yet.
                    UserDefineReadOnly(true);
                }
            }
        }

        #region Grid Serie

        void mClient_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {

                mClient.getSearchMasterCompleted -= mClient_getSearchMasterCompleted;
                // The old rows are cleared before the result is checked, so a failed or empty
                // search leaves the grid empty.
                gcSearch.GridControl.ItemsSource = null;
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> clientList = new List<getClientlisttable>();
                // Rows are shown only when the error check passes and the result unpacks into a
                // non-empty list; an empty list gets a message instead.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out clientList))
                {
                    if (clientList.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    gcSearch.ItemsSource = clientList;
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        void mClient_getUserdefinedModirecCompleted(object sender, getUserdefinedModirecCompletedEventArgs e)
        {
            mClient.getUserdefinedModirecCompleted -= mClient_getUserdefinedModirecCompleted;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out mClientMaster) && mClientMaster.Count > 0)
                {
                    // Only the first record drives the form. An empty list never reaches here,
                    // because Count is checked first.
                    UserDefineDetailContext = mClientMaster[0];
                    // The groups hold the whole list, not the single record; their bindings
                    // resolve against its first item.
                    grpUserDefined.DataContext = mClientMaster;
                    grpUserDefined2.DataContext = mClientMaster;
                    if (UserDefineDetailContext != null)
                    {
                        // A fetch made while the shared state is "Updated" leaves the editors
                        // editable; any other state locks them.
                        if (UserAction.CrudState == "Updated")
                        {
                            UserDefineDetailContext.IsReadOnly = false;
                            UserDefineReadOnly(false);
                        }
                        else
                        {
                            UserDefineDetailContext.IsReadOnly = true;
                            UserDefineReadOnly(true);
                        }

                    }
                }
            }
        }
        #endregion
        #endregion
        public void IsReadOnly()
        {
            // Only sets the flag on the current record; the editors' own read-only state is not
            // changed.
            UserDefineDetailContext.IsReadOnly = true;

        }

        public void UserDefineReadOnly(bool ReadOnly)
        {


            // Only editors already in the visual tree of the two groups are reached, so this has
            // effect only after DynamicClass has added them and they have been rendered. The notes
            // box is set directly.
            foreach (TextEdit item in this.GetChildren<TextEdit>(grpUserDefined))
            {
                item.IsReadOnly = ReadOnly;
            }
            foreach (TextEdit item in this.GetChildren<TextEdit>(grpUserDefined2))
            {
                item.IsReadOnly = ReadOnly;
            }
            CtxtClientnotes.IsReadOnly = ReadOnly;
        }

        #region Helper

        #region Helpmethods

        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            // Depth-first walk over the visual tree: each match is yielded before its own
            // descendants, and the search continues inside matches, so nested editors are found
            // too.
            var count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; i++)
            {
                var child = VisualTreeHelper.GetChild(d, i);
                if (child is T)
                    yield return (T)child;

                foreach (var subChild in GetChildren<T>(child))
                    yield return subChild;
            }
        }

        #endregion
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "User Defined Modification";
        }

        /// <summary>
        ///  Default Focussableproperty 
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// When form gets close
        /// </summary>
        public void Dispose()
        {
            // Aborting the current client and removing all four handlers keeps a late reply from
            // updating a closed form. Clients replaced earlier in mClient are not reached here.
            if (mClient != null)
            {
                mClient.Abort();

                mClient.getUserdefinedModirecCompleted -= mClient_getUserdefinedModirecCompleted;
                mClient.getLabelidentifierCompleted -= mClient_getLabelidentifierCompleted;
                mClient.getSearchMasterCompleted -= mClient_getSearchMasterCompleted;
                mClient.UpdateUserdefinedrecCompleted -= mClient_UpdateUserdefinedrecCompleted;
                mClient = null;
            }
            // The dialog's events are unhooked before the reference is dropped, so the dialog no
            // longer calls into this control.
            gcSearch.SearchDone -= gcSearch_SearchDone;
            gcSearch.Closed -= gcSearch_Closed;
            gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
            CurrCRUDState = string.Empty;
            gcSearch = null;
            mClientMaster = null;
        }
        #endregion
    }
}
