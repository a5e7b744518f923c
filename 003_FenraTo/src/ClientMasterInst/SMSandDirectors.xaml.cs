/*
 * Drives a screen that edits per-report SMS settings in a grid, plus a set of user-defined text
 * fields built at run time from label identifiers fetched from the master service. The constructor
 * binds empty contexts and asks for the labels; when they arrive, DynamicClass adds one editor per
 * label, bound by property name. AddClick("I…") loads the report list as fresh grid rows,
 * AddClick("U…") and getRecord in update mode make the screen editable, and getRecord otherwise
 * leaves it read-only. Cell and focus handlers keep columns 3 and 4 editable only while the row's
 * Csendsms is Y and, for column 4, an indicator is also chosen. Every request replaces
 * _MasterProxy, and _CancelFlag persists between edits until Dispose resets it.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using FenraTo.MasterProxy;
using AppControls;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Grid;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System.Linq;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Data;

namespace FenraTo.ClientMasterInst
{
    public partial class SMSandDirectors : BaseControl, IBaseControl
    {
        /// <summary>
        /// Backing object for the generated user-defined editors; its type's property names decide
        /// which editors get a binding in BindingProperty.
        /// </summary>
        private UserDefine userDefine = new UserDefine();
        App app = (App)Application.Current;

        /// <summary>
        /// Recreated for each service request, so it refers only to the client of the latest call;
        /// Dispose aborts that one.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Rebuilt inside AddDefault each time; the field keeps only the last settings object
        /// created.
        /// </summary>
        ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();
        /// <summary>
        /// Once set by Cancel in the "Mark this to All?" prompt, the prompt stays suppressed for
        /// later Csendsms edits until Dispose clears it.
        /// </summary>
        private bool _CancelFlag = false;
        public SMSandDirectors()
        {
            
            InitializeComponent();
            // Both contexts start non-null so AddClick and the handlers can set properties on them
            // before any record is loaded.
            SmsDetailsContext = new List<SmsDetailsSC>();
            UserDefineDetailContext = new UserdefinedDetailsSC();
            grpUserDefined.DataContext = userDefine;
            AddLabelIdentifier();
            
        }

        public void AddLabelIdentifier()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The Completed handler is attached to this new client, so the labels arrive in
            // _MasterProxy_getLabelidentifierCompleted.
            _MasterProxy.getLabelidentifierAsync(null);
            _MasterProxy.getLabelidentifierCompleted += new EventHandler<getLabelidentifierCompletedEventArgs>(_MasterProxy_getLabelidentifierCompleted);
            
        }
        #region AddClick
        public void AddClick(string UserAction)
        {
            // Only the first character of the action is tested, e.g. "Inserted" and "Insert" both
            // take this branch; an empty string makes Substring throw.
            if (UserAction.Substring(0, 1) == "I")
            {
                // The report list is requested only when the tab is not already active, but the
                // user-defined fields below are unlocked either way.
                if (!_TabContainer.TabActive)
                {
                    if (SmsDetailsContext == null)
                        SmsDetailsContext = new List<SmsDetailsSC>();
                    if (UserDefineDetailContext == null)
                        UserDefineDetailContext = new UserdefinedDetailsSC();
                    _MasterProxy = ServiceFactory.CreateMasterClient();

                    // The result is read at index 11 of the returned container list in
                    // _MasterProxy_getMasterDetailsCompleted.
                    _MasterProxy.getMasterDetailsAsync(11, "");
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    
                   
                  
                }
                UserDefineDetailContext.IsReadOnly = false;
                UserDefineReadOnly(false);
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                UserDefineDetailContext.IsReadOnly = false;
                grvwSmsDetails.AllowEditing = true;
                // Update mode reinstalls the column editors and cell handlers without reloading
                // any data.
                AddDefault();
            }
        }
       
        void _MasterProxy_getLabelidentifierCompleted(object sender, getLabelidentifierCompletedEventArgs e)
        {
            List<GetLabelidentifierSC> _LabelName = null;
            // The second check runs only if the first passes; on either failure no fields are
            // built and the group stays empty.
            bool flag = DeCompressor.ErrorHandle(e.Error, "",null,"");
            bool flag1 = flag && DeCompressor.Execute(e.Result, out _LabelName, false, "","");

            if (flag && flag1)
            {
                GetLabelidentifierSC _Selectall = new GetLabelidentifierSC();
                IList<GetLabelidentifierSC> All = new List<GetLabelidentifierSC>();
                for (int i = 0; i < _LabelName.Count; i++)
                {
                    // Each label is copied into a new object carrying only its identifier text and
                    // number before the fields are built.
                    All.Add(new GetLabelidentifierSC { Labelidentifier = _LabelName[i].Labelidentifier, Nlabelnumber=_LabelName[i].Nlabelnumber});
                }
                DynamicClass(All);
                // Generated editors start read-only; AddClick or an update-mode getRecord unlocks
                // them later.
                UserDefineReadOnly(true);
            }



        }
       
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _objModule = null;
            // Cleared before checking the result, so the loading state ends even when the call
            // fails.
            IsLoading = false;
            bool flag = DeCompressor.ErrorHandle(e.Error, "",null,"");
            bool flag1 = flag && DeCompressor.Execute(e.Result, out _objModule, false, "","");

            if (flag && flag1)
            {
                List<SmsDetailsSC> _SmsDetails = new List<SmsDetailsSC>();
                // Rows are seeded only into an empty grid, so reports already shown are not
                // replaced.
                if (grdSmsDetails.VisibleRowCount == 0)
                {
                    // Every report becomes a row with its code and name and Csendsms preset to
                    // "N", which keeps columns 3 and 4 locked until a row is switched to Y.
                    foreach (SmsDetailsSC _SmsDetailsSC in DeCompressor.Execute<List<SmsDetailsSC>>(_objModule[11].ListItem, ""))
                        _SmsDetails.Add(new SmsDetailsSC { Nreportcode=_SmsDetailsSC.Nreportcode,Creportname=_SmsDetailsSC.Creportname, Csendsms = "N" });
                    grdSmsDetails.ItemsSource = _SmsDetails;
                }
                AddDefault();
            }
           
        }
       
        #endregion

        #region AddDefault
        /// <summary>
        /// Installs the editors for the flag column (2) and the indicator column (3) and wires the
        /// cell handlers; it runs after an insert load, on AddClick("U…") and in an update-mode
        /// getRecord.
        /// </summary>
        private void AddDefault()
        {
           
           lcdpidcond = new ComboBoxEditSettings();
           lcdpidcond.DisplayMember = "DisplayMember";
           lcdpidcond.ValueMember = "CValueMember";
           // Flag choices come from the shared static list, showing DisplayMember and storing
           // CValueMember in the cell.
           lcdpidcond.ItemsSource = _static.Flag;
           lcdpidcond.AutoComplete = true;
           lcdpidcond.ImmediatePopup =true;
           grdSmsDetails.Columns[2].EditSettings = lcdpidcond;
           grdSmsDetails.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
           
            List<SmsDetailsSC> _SmsDetails = new List<SmsDetailsSC>();
           
           // The four indicator choices are a blank entry and the comparison signs >, < and =; the
           // blank entry together with AllowNullInput lets the indicator be left empty.
           _SmsDetails.Add(new SmsDetailsSC { Cindicator = " " });
           _SmsDetails.Add(new SmsDetailsSC { Cindicator = ">" });
           _SmsDetails.Add(new SmsDetailsSC { Cindicator = "<" });
           _SmsDetails.Add(new SmsDetailsSC { Cindicator = "=" });
           lcdpidcond = new ComboBoxEditSettings();
           lcdpidcond.DisplayMember = "Cindicator";
           lcdpidcond.ValueMember = "Cindicator";
           lcdpidcond.ItemsSource = _SmsDetails;
           lcdpidcond.AutoComplete = true;
           lcdpidcond.ImmediatePopup = true;
           lcdpidcond.AllowNullInput = true;
           grdSmsDetails.Columns[3].EditSettings = lcdpidcond;
           // AddDefault runs on every Update action and every master load, so each call detaches
           // these handlers before adding them, keeping one of each.
           grvwSmsDetails.CellValueChanging -= new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanging);
           grvwSmsDetails.CellValueChanged -= new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanged);
           grvwSmsDetails.CellValueChanging += new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanging);
           grvwSmsDetails.CellValueChanged += new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanged);
        }
       

        /// <summary>
        /// After a Csendsms or indicator edit, recalculates editability from the focused row; for
        /// example Y with "&gt;" unlocks both columns 3 and 4, while N with "&gt;" clears the
        /// indicator and locks both.
        /// </summary>
        void grvwSmsDetails_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
                if(UserAction.CrudState!=null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        
                    if (e.Column.FieldName == "Csendsms" | e.Column.FieldName == "Cindicator")
                    {
                        // Both values are read before any cell is cleared, so the second block
                        // below still sees the indicator as it was before this change.
                        string _strFlag = Convert.ToString(grdSmsDetails.GetCellValue(grdSmsDetails.View.FocusedRowHandle, grdSmsDetails.Columns["Csendsms"]));
                        string _strIndicator = Convert.ToString(grdSmsDetails.GetCellValue(grdSmsDetails.View.FocusedRowHandle, grdSmsDetails.Columns["Cindicator"]));
                        if (_strFlag == "Y")
                        {
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            
                        }
                        else
                        {
                            if (_strFlag == "N" && !string.IsNullOrWhiteSpace(_strIndicator))
                                grdSmsDetails.SetCellValue(grvwSmsDetails.FocusedRowHandle, "Cindicator", ""); 
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        if (_strFlag == "Y" && !string.IsNullOrWhiteSpace(_strIndicator))
                        {
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            if (_strFlag == "N" && string.IsNullOrWhiteSpace(_strIndicator))
                                grdSmsDetails.SetCellValue(e.RowHandle, "Nvalue", "");
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }

                    }
                    }
                }
            
        }
        /// <summary>
        /// Fires while a Csendsms cell is being changed and offers to copy the new value to later
        /// rows; the prompt is shown only while _CancelFlag is false.
        /// </summary>
        void grvwSmsDetails_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                string Cip=grdSmsDetails.CurrentColumn.FieldName.ToString();
                if (Cip == "Csendsms")
                {

                    if (!_CancelFlag)
                    {
                        ErrorWindow.Result response = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                        if (response == ErrorWindow.Result.Yes)
                        {
                            int firstVisibleRowHandle =e.RowHandle;

                            // Yes copies the value to this row and each later visible row handle,
                            // e.g. editing row handle 2 with five visible rows sets handles 2, 3
                            // and 4.
                            for (int RowHandle = firstVisibleRowHandle; RowHandle <= grdSmsDetails.VisibleRowCount-1; RowHandle++)
                                grdSmsDetails.SetCellValue(RowHandle, "Csendsms", e.Value.ToString());
                            // Every answer refocuses Csendsms and reopens its editor so the edit
                            // that raised the prompt can continue.
                            grdSmsDetails.CurrentColumn=grdSmsDetails.Columns["Csendsms"];
                            grdSmsDetails.View.ShowEditor();
                        }
                        else if (response == ErrorWindow.Result.No)
                        {
                            grdSmsDetails.CurrentColumn = grdSmsDetails.Columns["Csendsms"];
                            grdSmsDetails.View.ShowEditor();
                        }
                        else if (response == ErrorWindow.Result.Cancel)
                        {
                            // Cancel silences the prompt for the rest of this control's life,
                            // until Dispose resets the flag.
                            _CancelFlag = true;
                            grdSmsDetails.CurrentColumn = grdSmsDetails.Columns["Csendsms"];
                            grdSmsDetails.View.ShowEditor();
                        }
                    }

                }
                }
            }
        }
       // Get Ui Data
        #region getRecord
        public void getRecord(int RecordNo, string Clientcode)
        {
            // IsLoading is raised only when the tab is not active, and it is cleared in the
            // Completed handler.
            if(!_TabContainer.TabActive)
            IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getSmsUserDefineDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getSmsUserDefineDetailsCompleted += new EventHandler<getSmsUserDefineDetailsCompletedEventArgs>(_MasterProxy_getSmsUserDefineDetailsCompleted);
        }
        
        void _MasterProxy_getSmsUserDefineDetailsCompleted(object sender, getSmsUserDefineDetailsCompletedEventArgs e)
        {
            List<ListContainer> _SmsUserdefine = null;
            // Emptied first so the grid shows nothing if the call or decompression fails.
            SmsDetailsContext = null;
            IsLoading = false;
            bool flag = DeCompressor.ErrorHandle(e.Error, "",null,"");
            bool flag1 = flag && DeCompressor.Execute(e.Result, out _SmsUserdefine, false, "","");
            if (flag && flag1)
            {
                // Container 0 holds the SMS grid rows and container 1 holds the user-defined
                // record.
                SmsDetailsContext = DeCompressor.Execute<List<SmsDetailsSC>>(_SmsUserdefine[0].ListItem, "");
                List<UserdefinedDetailsSC> lstUserDefine = DeCompressor.Execute<List<UserdefinedDetailsSC>>(_SmsUserdefine[1].ListItem, "");
                // With no user-defined record returned, an empty record is bound.
                if (lstUserDefine != null && lstUserDefine.Count > 0)
                {
                    UserDefineDetailContext = lstUserDefine[0];
                    // The group's DataContext is moved to the loaded record, so the generated
                    // editors' name-based bindings now resolve against it instead of userDefine.
                    grpUserDefined.DataContext = lstUserDefine[0];
                }
                else
                {
                    UserDefineDetailContext = new UserdefinedDetailsSC();
                    grpUserDefined.DataContext = UserDefineDetailContext;
                }
                if (UserDefineDetailContext != null)
                {
                    // Only an update session unlocks the loaded record; any other state shows it
                    // read-only with grid editing off.
                    if (UserAction.CrudState == "Updated")
                    {
                        UserDefineDetailContext.IsReadOnly = false;
                        UserDefineReadOnly(false);
                        AddDefault();
                    }
                    else
                    {
                        UserDefineDetailContext.IsReadOnly = true;
                        grvwSmsDetails.AllowEditing = false;
                        UserDefineReadOnly(true);
                    }
                }
               
            }
        }
        #endregion

        /// <summary>
        /// Builds one labelled editor per label into a new vertical group appended to
        /// grpUserDefined; each editor is bound by its property name to the group's inherited
        /// DataContext.
        /// </summary>
        private void DynamicClass(IList<GetLabelidentifierSC> _LabelName)
        {
            userDefine.Fieldcollection = getDynamicCollection(_LabelName);

            var newGroup = new LayoutGroup() { Orientation = Orientation.Vertical, Margin = new Thickness(0, -5, 0, -5) };

            foreach (var field in userDefine.Fieldcollection)
            {
                var layoutItem = new LayoutItem() { Label = field.DisplayName };
                var editor = GenerateField(field) as Control;
                BindingProperty(field.PropertyName, editor);

                layoutItem.Content = editor;
                newGroup.Children.Add(layoutItem);
            }

             // An empty bottom-aligned item is added last as a filler after the generated fields.
             newGroup.Children.Add(new LayoutItem() { VerticalAlignment = VerticalAlignment.Bottom });


            grpUserDefined.Children.Add(newGroup);

        }

        /// <summary>
        /// Only DateTime fields get a date editor; getDynamicCollection marks every field as
        /// String, so all generated editors are TextEdit.
        /// </summary>
        object GenerateField(MyStructure field)
        {
            if (field.DisplayType == DataType.DateTime)
                return new DateEdit();

            else
                return new TextEdit();


        }

        /// <summary>
        /// Binds the editor's text two-way to the named property, but only if UserDefine has a
        /// public property with that name; otherwise the editor stays unbound.
        /// </summary>
        void BindingProperty(string propertyName, Control control)
        {
            var collectType = userDefine.GetType();
            var prop = collectType.GetProperties();
            var rightProp = prop.Where(p => p.Name == propertyName).FirstOrDefault();
            if (rightProp != null)
            {
                // The binding sets no Source, so it uses whatever DataContext the editor inherits
                // at the time.
                Binding b = new Binding(rightProp.Name);
                b.Mode = BindingMode.TwoWay;
                if (control.GetType() == typeof(TextEdit))
                    control.SetBinding(TextEdit.TextProperty, b);
                else
                    control.SetBinding(TextEdit.TextProperty, b);
            }
        }
        /// <summary>
        /// Maps labels to field descriptions by position: the first label becomes property
        /// Userdefine1, the second Userdefine2, and so on.
        /// </summary>
        private List<MyStructure> getDynamicCollection(IList<GetLabelidentifierSC> _LabelName)
        {
            var newCollection = new List<MyStructure>();
           
            // The null check inside comes after _LabelName.Count, so it never takes effect.
            for (int index = 0; index < _LabelName.Count; index++)
            {
                newCollection.Add(new MyStructure()
                {
                    DisplayName = _LabelName != null ? _LabelName[index].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined " + (index + 1),
                    DisplayType = DataType.String,
                    PropertyName = "Userdefine" + (index + 1)
                });
            }
            return newCollection;

        }
        #endregion
        /// <summary>
        /// Locks the grid and every column but the last, removes the column-4 editor and marks the
        /// user-defined record read-only.
        /// </summary>
        public void IsReadOnly()
        {
            grvwSmsDetails.AllowEditing = false;
            for (int i = 0; i < grdSmsDetails.Columns.Count-1; i++)
                grdSmsDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdSmsDetails.Columns[4].EditSettings = null;
            UserDefineDetailContext.IsReadOnly = true;
        }
       
        #region ReadOnly
        /// <summary>
        /// Walks the visual tree below grpUserDefined, so it reaches only TextEdit controls that
        /// are already in that tree.
        /// </summary>
        public void UserDefineReadOnly(bool ReadOnly)
        {
            foreach (var _txt in GetChildren<TextEdit>(grpUserDefined))
            {
                _txt.IsReadOnly = ReadOnly;
            }
        }

        /// <summary>
        /// Depth-first, recursive walk that yields each matching descendant and still searches
        /// inside a match, so nested matches are returned too.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int intChildren = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < intChildren; i++)
            {
                var child = VisualTreeHelper.GetChild(d, i);
                if (child is T)
                    yield return (T)child;
                foreach (var item in GetChildren<T>(child))
                    yield return item;
            }
        }
        #endregion

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            UserDefine userDefineDC = userDefine;
            
        }

        #region IBaseControl Members

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Reads and writes the grid's ItemsSource directly; the getter's cast needs ItemsSource to
        /// be a List&lt;SmsDetailsSC&gt; or null.
        /// </summary>
        public List<Model.SmsDetailsSC> SmsDetailsContext
        {
            get
            {
                return (List<Model.SmsDetailsSC>)grdSmsDetails.ItemsSource;
            }
            set
            {
                grdSmsDetails.ItemsSource = value;

            }
        }
        /// <summary>
        /// Stored as LayoutRoot's DataContext; the getter casts it, so it must hold a
        /// UserdefinedDetailsSC or null.
        /// </summary>
        public UserdefinedDetailsSC UserDefineDetailContext
        {
            get
            {
                return (UserdefinedDetailsSC)LayoutRoot.DataContext;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }
        public string GetTitle()
        {
            return "SMS & User Defined";
        }
        /// <summary>
        /// Aborts the current client, detaches its completion handlers and resets _CancelFlag so a
        /// reused control prompts again.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getSmsUserDefineDetailsCompleted -= new EventHandler<getSmsUserDefineDetailsCompletedEventArgs>(_MasterProxy_getSmsUserDefineDetailsCompleted);
                _MasterProxy = null;
            }
            grvwSmsDetails.CellValueChanging -= new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanging);
            _static = null;
            lcdpidcond = null;
            _CancelFlag = false;
            
            
        }

        public void IntializeCRUD()
        {
            
            
        }
        #endregion
        #region grdSmsDetails_CurrentColumnChanged
        /// <summary>
        /// On a column change in insert or update mode, sets columns 3 and 4 from the focused row's
        /// displayed flag and indicator; an N row also has its indicator cleared.
        /// </summary>
        private void grdSmsDetails_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdSmsDetails != null)
                    {
                        // Compares display text, not the stored cell value, so the check depends
                        // on what the flag column shows.
                        string _strFlag = grdSmsDetails.GetFocusedRowCellDisplayText("Csendsms").ToString();
                        if (_strFlag == "N")
                        {
                            grdSmsDetails.SetCellValue(grvwSmsDetails.FocusedRowHandle, "Cindicator", "");
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else
                        {
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            
                            string _strIndicator = grdSmsDetails.GetFocusedRowCellDisplayText("Cindicator").ToString();
                            if (string.IsNullOrWhiteSpace(_strIndicator) )
                                grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False; 
                            else
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        }
                    }
                }
            }
        }
        #endregion
        #region grdSmsDetails_CurrentItemChanged
        /// <summary>
        /// Applies the same editability rule as the column-change handler when another row is
        /// focused, but it never clears the indicator.
        /// </summary>
        private void grdSmsDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdSmsDetails != null)
                    {
                        string _strFlag = grdSmsDetails.GetFocusedRowCellDisplayText("Csendsms").ToString();
                        if (_strFlag == "N")
                        {
                           

                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        }
                        else
                        {
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                           
                            string _strIndicator = grdSmsDetails.GetFocusedRowCellDisplayText("Cindicator").ToString();
                            // Column 4 opens only once the indicator shows something other than
                            // blank, e.g. "<".
                            if (string.IsNullOrWhiteSpace(_strIndicator))
                                grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False; 
                            else
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        }
                    }
                }
            }
        }
        #endregion
        
    }
}
