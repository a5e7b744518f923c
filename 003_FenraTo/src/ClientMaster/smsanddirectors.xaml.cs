/*
 * Edits a client's SMS report settings in a grid and a set of user-defined text fields, filled
 * from asynchronous master service calls. The constructor asks the service for label identifiers,
 * and the reply builds one bound text field per label inside grpUserDefined. AddClick prepares
 * insert or update: insert loads the report list with every new row at Csendsms "N", while update
 * turns editing on; getRecord loads an existing client's rows and user-defined values. AddDefault
 * installs combo editors for the flag and comparison columns and wires the cell handlers, which
 * keep the comparison and value columns locked when the focused row's send flag is "N". Each
 * request replaces _MasterProxy, so Dispose aborts and releases only the client created last.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using Model;
using TalteTra;
using FenraTo.MasterProxy;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Editors.Settings;
using System.Collections.ObjectModel;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Grid;

namespace FenraTo.ClientMaster
{
    public partial class SMSandDirectors : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the field list built by DynamicClass, and BindingProperty reads its type's
        /// properties to decide which generated fields get a binding.
        /// </summary>
        UserDefine userDefine = new UserDefine();
        App app = (App)Application.Current;
        /// <summary>
        /// Client for the latest request; every method that calls the service creates a fresh one
        /// and overwrites this field.
        /// </summary>
        MasterServiceClient _MasterProxy = null;

        public SMSandDirectors()
        {
            InitializeComponent();

            // Both context properties store through the grid's ItemsSource and LayoutRoot's
            // DataContext, so they can only be set after InitializeComponent has created those
            // elements.
            SmsDetailsContext = new List<SmsDetailsSC>();
            UserDefineDetailContext = new UserdefinedDetailsSC();

            // The user-defined fields are built only when the label reply arrives; until then
            // grpUserDefined has none of them.
            AddLabelIdentifier();
        }


        /// <summary>
        /// Sends the request without waiting; _MasterProxy_getLabelidentifierCompleted handles the
        /// reply and builds the fields.
        /// </summary>
        public void AddLabelIdentifier()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getLabelidentifierCompleted += new EventHandler<FenraTo.MasterProxy.getLabelidentifierCompletedEventArgs>(_MasterProxy_getLabelidentifierCompleted);
            _MasterProxy.getLabelidentifierAsync(null);    
        }

        /// <summary>
        /// Only the first character of UserAction is checked, so any string starting with "I" is an
        /// insert and any starting with "U" an update. An empty string makes Substring throw, and
        /// other letters do nothing.
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (UserAction.Substring(0, 1) == "I")
            {
                // When the tab is already active the report list is not fetched again, and only
                // the user-defined fields are unlocked.
                if (_TabContainer.TabActive == false)
                {
                    // Guards against cleared contexts; the getSmsUserDefineDetails reply, for
                    // example, sets SmsDetailsContext to null before refilling it.
                    if (SmsDetailsContext == null)
                        SmsDetailsContext = new List<SmsDetailsSC>();

                    if (UserDefineDetailContext == null)
                        UserDefineDetailContext = new UserdefinedDetailsSC();

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    // The reply fills the grid only while it is empty and then calls AddDefault,
                    // so the combo editors are installed after the data arrives.
                    _MasterProxy.getMasterDetailsAsync(11, null);
                }

                UserDefineDetailContext.IsReadOnly = false;
                UserDefineReadOnly(false);
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                UserDefineDetailContext.IsReadOnly = false;
                grvwSmsDetails.AllowEditing = true;
                // Update reuses the rows already loaded by getRecord and only installs the editors
                // and handlers.
                AddDefault();
            }
           
        }

        /// <summary>
        /// Runs its body only if ErrorHandle accepts the error state and the result decompresses;
        /// otherwise no fields are built.
        /// </summary>
        void _MasterProxy_getLabelidentifierCompleted(object sender, FenraTo.MasterProxy.getLabelidentifierCompletedEventArgs e)
        {
            List<GetLabelidentifierSC> Responce;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<GetLabelidentifierSC>>(e.Result, out Responce))
            {
                GetLabelidentifierSC GetLabelidentifier = new GetLabelidentifierSC();
                IList<GetLabelidentifierSC> Labelidentifier = new List<GetLabelidentifierSC>();
                // Copies only the label text and number of each item. The reply's order decides
                // field order, and so which Userdefine property and max length each field gets.
                for (int i = 0; i < Responce.Count; i++)
                {
                    Labelidentifier.Add(new GetLabelidentifierSC()
                    {
                        Labelidentifier = Responce[i].Labelidentifier, Nlabelnumber = Responce[i].Nlabelnumber,
                    });
                }
                DynamicClass(Labelidentifier);
                // The new fields start locked until AddClick or an update load unlocks them.
                UserDefineReadOnly(true);
            }

        }

        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> Responce0;
            // Cleared before the success check, so a failed reply still ends the loading state.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out Responce0))
            {
                List<SmsDetailsSC> SmsDetails = new List<SmsDetailsSC>();
                // Rows already in the grid are kept; only an empty grid is filled.
                if (grdSmsDetails.VisibleRowCount == 0)
                {
                    // Reads the container at index 11 of the reply and copies only report code and
                    // name, with every row starting at Csendsms "N". A reply with fewer than 12
                    // containers throws here.
                    foreach (SmsDetailsSC SmsDetail in DeCompressor.Execute<List<SmsDetailsSC>>(Responce0[11].ListItem))
                        SmsDetails.Add(new SmsDetailsSC { Nreportcode = SmsDetail.Nreportcode, Creportname = SmsDetail.Creportname, Csendsms = "N" });
                    grdSmsDetails.ItemsSource = SmsDetails;
                }
                // Called even when the existing rows were kept, so the editors are installed
                // either way.
                AddDefault();
            }
        }

        /// <summary>
        /// Rebuilds the editors on each call: column 2 gets a combo over _static.Flag that stores
        /// CValueMember, and column 3 a combo of comparison symbols. Column 3 editing is not
        /// switched on here; the cell and focus handlers decide it from the focused row.
        /// </summary>
        private void AddDefault()
        {
            lcdpidcond = new ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "DisplayMember";
            lcdpidcond.ValueMember = "CValueMember";
            lcdpidcond.ItemsSource = _static.Flag;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            grdSmsDetails.Columns[2].EditSettings = lcdpidcond;
            grdSmsDetails.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            List<SmsDetailsSC> lsfComparison = new List<SmsDetailsSC>();
            // The first choice is a single space, which the handlers treat as blank because they
            // test with IsNullOrWhiteSpace; AllowNullInput also lets the cell be emptied.
            lsfComparison.Add(new SmsDetailsSC() { Cindicator = " " });
            lsfComparison.Add(new SmsDetailsSC() { Cindicator = ">" });
            lsfComparison.Add(new SmsDetailsSC() { Cindicator = "<" });
            lsfComparison.Add(new SmsDetailsSC() { Cindicator = "=" });

            // lcdpidcond is reused, so after this method it holds the column 3 editor, not the
            // column 2 one.
            lcdpidcond = new ComboBoxEditSettings();
            lcdpidcond.DisplayMember = "Cindicator";
            lcdpidcond.ValueMember = "Cindicator";
            lcdpidcond.ItemsSource = lsfComparison;
            lcdpidcond.AutoComplete = true;
            lcdpidcond.ImmediatePopup = true;
            lcdpidcond.AllowNullInput = true;  

            grdSmsDetails.Columns[3].EditSettings = lcdpidcond;
            // AddDefault can run more than once, from both insert and update, so these handlers
            // are detached before being attached again. A single edit raises each of them once.
            this.grvwSmsDetails.CellValueChanging -= grvwSmsDetails_CellValueChanging;
            this.grvwSmsDetails.CellValueChanged -= new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanged);
            this.grvwSmsDetails.CellValueChanging += grvwSmsDetails_CellValueChanging;
            this.grvwSmsDetails.CellValueChanged += new CellValueChangedEventHandler(grvwSmsDetails_CellValueChanged);
        }

        /// <summary>
        /// Editability is set on a whole column, not per cell, so this recomputes it from the
        /// focused row whenever a send flag or comparison cell is committed. Example: focused row
        /// Csendsms "N", Cindicator "&gt;": the indicator is cleared and column 3 locked; the
        /// second test still sees the old "&gt;", so Nvalue is kept, and column 4 is locked.
        /// </summary>
        void grvwSmsDetails_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Changes are acted on only during an insert or update; in any other state they
                // are ignored.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.Column.FieldName == "Csendsms" | e.Column.FieldName == "Cindicator")
                    {
                        // Both values come from the focused row, while Nvalue below is cleared on
                        // e.RowHandle.
                        string Csendsms = Convert.ToString(grdSmsDetails.GetCellValue(grdSmsDetails.View.FocusedRowHandle, grdSmsDetails.Columns["Csendsms"]));
                        string Cindicator = Convert.ToString(grdSmsDetails.GetCellValue(grdSmsDetails.View.FocusedRowHandle, grdSmsDetails.Columns["Cindicator"]));
                        if (Csendsms == "Y")
                        {
                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            if (Csendsms == "N" & !string.IsNullOrWhiteSpace(Cindicator))
                                grdSmsDetails.SetCellValue(grvwSmsDetails.FocusedRowHandle, "Cindicator", "");

                            grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        if (Csendsms == "Y" & !string.IsNullOrWhiteSpace(Cindicator))
                        {
                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            // Nvalue is cleared only when the row was already not sending and had
                            // no comparison.
                            if (Csendsms == "N" & string.IsNullOrWhiteSpace(Cindicator))
                                grdSmsDetails.SetCellValue(e.RowHandle, "Nvalue", "");

                            grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Recomputed at the start of each Csendsms change and set true once the prompt is
        /// answered, so it only steers the prompt inside one call; Dispose resets it.
        /// </summary>
        bool _CancelFlag = false;
        bool _tlIgnore = true;
        /// <summary>
        /// Fires while a cell is edited. For the Csendsms column it asks whether to copy the new
        /// value down the grid, but only when the value differs from lcpreviousvalue, the last
        /// value the user confirmed; picking that same value again skips the prompt. Null values
        /// are ignored.
        /// </summary>
        private void grvwSmsDetails_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Value == null)
                return;

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // The column comes from the grid's current column, not from the event, so this
                    // test follows the focused column.
                    string FieldName = grdSmsDetails.CurrentColumn.FieldName.ToString();
                    if (FieldName == "Csendsms")
                    {
                        if (lcpreviousvalue != e.Value.ToString())
                        {
                            _CancelFlag = false;
                        }
                        else
                        {
                            _CancelFlag = true;
                        }

                        if (_CancelFlag == false)
                        {
                            // Cancel, or any answer not matched below, leaves lcpreviousvalue
                            // unchanged, so the next change prompts again.
                            ErrorWindow.Result result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.OkCancel);
                            if (result == ErrorWindow.Result.Ok)
                            {
                                _CancelFlag = true;
                                lcpreviousvalue = e.Value.ToString();
                                // Copies to the edited row and every row after it, never to rows
                                // above. Example: 5 visible rows and an edit at handle 2: handles
                                // 2, 3 and 4 get the value.
                                int i = e.RowHandle;
                                for (int c = i; c <= grdSmsDetails.VisibleRowCount - 1; c++)
                                    grdSmsDetails.SetCellValue(c, "Csendsms", e.Value.ToString());
                                // Refocusing the column and reopening the editor keeps the user
                                // editing the flag after the bulk write.
                                grdSmsDetails.CurrentColumn = grdSmsDetails.Columns["Csendsms"];
                                grdSmsDetails.View.ShowEditor();
                            }
                            else if (result == ErrorWindow.Result.Yes)
                            {
                                // Records the value without copying it, so choosing it again will
                                // not prompt.
                                _CancelFlag = true;
                                lcpreviousvalue = e.Value.ToString();
                                grdSmsDetails.CurrentColumn = grdSmsDetails.Columns["Csendsms"];
                                grdSmsDetails.View.ShowEditor();
                            }
                            else if (result == ErrorWindow.Result.No)
                            {
                                _CancelFlag = true;
                                lcpreviousvalue = e.Value.ToString();
                                grdSmsDetails.CurrentColumn = grdSmsDetails.Columns["Csendsms"];
                                grdSmsDetails.View.ShowEditor();
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Loads an existing client's SMS rows and user-defined values. A null or empty client code
        /// does nothing; otherwise both contexts are reset before the request, so the old client's
        /// data is not shown while it runs.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading state is raised only when the tab is not yet active; the reply
                // clears it.
                if (_TabContainer.TabActive == false)
                    IsLoading = true;

                SmsDetailsContext = new List<SmsDetailsSC>();
                UserDefineDetailContext = new UserdefinedDetailsSC();

               _MasterProxy = ServiceFactory.CreateMasterClient();
               _MasterProxy.getSmsUserDefineDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getSmsUserDefineDetailsCompletedEventArgs>(_MasterProxy_getSmsUserDefineDetailsCompleted);
               _MasterProxy.getSmsUserDefineDetailsAsync(RecordNo, Clientcode, null);   

            }
        }

        /// <summary>
        /// Expects two containers: element 0 holds the SMS rows and element 1 the user-defined
        /// records. The grid is emptied first, so a failed reply leaves it empty.
        /// </summary>
        void _MasterProxy_getSmsUserDefineDetailsCompleted(object sender, FenraTo.MasterProxy.getSmsUserDefineDetailsCompletedEventArgs e)
        {
            List<ListContainer> Responce0;
            SmsDetailsContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out Responce0))
            {
                SmsDetailsContext = DeCompressor.Execute<List<SmsDetailsSC>>(Responce0[0].ListItem);

                List<UserdefinedDetailsSC> userdefineDetails = DeCompressor.Execute<List<Model.UserdefinedDetailsSC>>(Responce0[1].ListItem);
                if (userdefineDetails != null && userdefineDetails.Count > 0)
                {
                    // Only the first user-defined record is used; with none, an empty record is
                    // bound so the fields still have a data context.
                    UserDefineDetailContext = userdefineDetails[0];
                    grpUserDefined.DataContext = userdefineDetails[0];
                }
                else
                {
                    UserDefineDetailContext = new UserdefinedDetailsSC();
                    grpUserDefined.DataContext = UserDefineDetailContext;
                }
                if (UserDefineDetailContext != null)
                {
                    // In update mode the loaded data is opened for editing and the editors are
                    // installed; in any other state the grid and fields are locked.
                    if (UserAction.CrudState == "Updated")
                    {
                        UserDefineDetailContext.IsReadOnly = false;
                        UserDefineReadOnly(false);
                        AddDefault();
                    }else
                    { UserDefineDetailContext.IsReadOnly = true;
                        grvwSmsDetails.AllowEditing = false;
                        UserDefineReadOnly(true);
                    }
                }
            }

        }

        /// <summary>
        /// Backed directly by the grid's ItemsSource, so it returns the list the grid shows. It is
        /// null after the grid is cleared, and the cast needs the source to be a
        /// List&lt;SmsDetailsSC&gt;.
        /// </summary>
        public List<SmsDetailsSC> SmsDetailsContext
        {
            get
            {
                return (List<SmsDetailsSC>)grdSmsDetails.ItemsSource;
            }
            set
            {
                grdSmsDetails.ItemsSource = value;
            }
        }

        /// <summary>
        /// Stored as LayoutRoot's DataContext and also set on grpUserDefined, so the generated
        /// field bindings resolve against this record.
        /// </summary>
        public UserdefinedDetailsSC UserDefineDetailContext
        {
            get { return (UserdefinedDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = grpUserDefined.DataContext = value; }
        }

        /// <summary>
        /// Shared holder for the combo editors built in AddDefault; each call replaces it.
        /// </summary>
        ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();

        /// <summary>
        /// Supplies the Flag list offered as choices in the send flag column.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Last Csendsms value confirmed in the prompt; it starts empty, so the first non-empty
        /// choice always prompts.
        /// </summary>
        string lcpreviousvalue = string.Empty;

        /// <summary>
        /// Maximum input lengths for the generated fields in order: field n gets entry n-1. Fields
        /// past the 30th keep the editor's default length.
        /// </summary>
        static readonly int[] FieldMaxLengths =
        {
            10, 15, 10, 15, 10, 25, 10, 25, 10, 25,
            25, 25, 25, 50, 25, 25, 25, 25, 25, 25,
            25, 25, 25, 25, 25, 25, 25, 25, 250, 250
        };

        /// <summary>
        /// Builds one labelled editor per label into a new vertical group and appends that group to
        /// grpUserDefined. Each editor is bound to its Userdefine property and capped by
        /// FieldMaxLengths, and an empty bottom-aligned item is added last.
        /// </summary>
        void DynamicClass(IList<GetLabelidentifierSC> _LabelName)
        {
            userDefine.Fieldcollection = getDynamicCollection(_LabelName);
            LayoutGroup layout = new LayoutGroup() { Orientation = System.Windows.Controls.Orientation.Vertical, Margin = new Thickness(0, -5, 0, -5) };
            int Count = 1;
            foreach (MyStructure field in userDefine.Fieldcollection)
            {
                LayoutItem li = new LayoutItem() { Label = field.DisplayName };

                Control _control = GenerateField(field) as Control;
                BindingProperty(field.PropertyName, _control);
                li.Content = _control;

                // Count starts at 1, so the third field gets FieldMaxLengths[2], which is 10.
                if (Count <= FieldMaxLengths.Length)
                    ((TextEditBase)_control).MaxLength = FieldMaxLengths[Count - 1];
                layout.Children.Add(li);
                Count++;
            }
            layout.Children.Add(new LayoutItem() { VerticalAlignment = System.Windows.VerticalAlignment.Bottom });
            grpUserDefined.Children.Add(layout);
        }

        /// <summary>
        /// Returns a DateEdit only for DateTime fields; getDynamicCollection marks every field as
        /// String, so the fields built here are all TextEdit.
        /// </summary>
        private object GenerateField(MyStructure field)
        {
            if (field.DisplayType == DataType.DateTime)
                return new DateEdit();
            else
                return new TextEdit();
        }

        /// <summary>
        /// Binds only when UserDefine declares a property with that name; otherwise the control
        /// stays unbound. The binding has no source, so it resolves against the inherited
        /// DataContext set through UserDefineDetailContext, and it is two-way so typed text flows
        /// back to that record.
        /// </summary>
        private void BindingProperty(string propertyName, Control control)
        {
            Type type = userDefine.GetType();
            PropertyInfo[] infos = type.GetProperties();
            PropertyInfo info = infos.Where(p => p.Name == propertyName).FirstOrDefault();
            if (info != null)
            {
                Binding bind = new Binding(info.Name);
                bind.Mode = BindingMode.TwoWay;
                // Exact type test: any other control, DateEdit included, gets the DateEdit Text
                // binding.
                if (control.GetType() == typeof(TextEdit))
                {
                    control.SetBinding(TextEdit.TextProperty, bind);
                }
                else
                    control.SetBinding(DateEdit.TextProperty, bind);
            }
        }

        /// <summary>
        /// Maps label i (zero-based) to property Userdefine{i+1}, keeping label order. The display
        /// name is the label text with "Label Identifier -" replaced by "User Defined", so "Label
        /// Identifier - 3" becomes "User Defined 3".
        /// </summary>
        private List<MyStructure> getDynamicCollection(IList<GetLabelidentifierSC> _LabelName)
        {
            List<MyStructure> Collection = new List<MyStructure>();
            for (int i = 0; i <= _LabelName.Count - 1; i++)
            {
                Collection.Add(new MyStructure()
                {
                    DisplayName = _LabelName != null ? _LabelName[i].Labelidentifier.Replace("Label Identifier -", "User Defined") : "User Defined " + (i + 1),
                    DisplayType = DataType.String,
                    PropertyName = "Userdefine" + (i + 1)
                });
            }

            return Collection;
        }

        /// <summary>
        /// Locks the grid, turns off editing on every column but the last (the loop stops at Count
        /// - 2), removes column 4's editor and marks the user-defined record read-only. The
        /// generated text fields are left as they are; UserDefineReadOnly switches those.
        /// </summary>
        public void IsReadOnly()
        {
            this.grvwSmsDetails.AllowEditing = false;
            for (int i = 0; i < this.grdSmsDetails.Columns.Count - 1; i++)
                grdSmsDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                // Runs once after the loop, not once per column.
                grdSmsDetails.Columns[4].EditSettings=null;

            UserDefineDetailContext.IsReadOnly = true;
        }

        /// <summary>
        /// Searches the visual tree below grpUserDefined, so only fields already realised there are
        /// switched.
        /// </summary>
        public void UserDefineReadOnly(bool ReadOnly)
        {
            foreach (TextEdit txt in this.GetChildren<TextEdit>(grpUserDefined))
                txt.IsReadOnly = ReadOnly;          
        }

        string previousFieldname = string.Empty;
        /// <summary>
        /// Because editability is per column, moving focus derives it again for the focused row. A
        /// send flag of "N" clears that row's comparison and locks columns 3 and 4; otherwise
        /// column 3 opens, and column 4 opens only if a comparison is set. The flag is compared by
        /// its display text.
        /// </summary>
        private void grdSmsDetails_CurrentColumnChanged(object sender, DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdSmsDetails != null)
                    {
                        string Csendsms = this.grdSmsDetails.GetFocusedRowCellDisplayText("Csendsms").ToString();
                        if (Csendsms == "N")
                        {
                            grdSmsDetails.SetCellValue(grvwSmsDetails.FocusedRowHandle, "Cindicator", "");
                            this.grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else
                        {
                            this.grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            string Cindicator = this.grdSmsDetails.GetFocusedRowCellDisplayText("Cindicator").ToString();
                            if (string.IsNullOrWhiteSpace(Cindicator))
                                this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            else
                                this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies the same rules as the column handler when the focused row changes, but never
        /// clears the comparison, so moving between rows changes no data.
        /// </summary>
        private void grdSmsDetails_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (grdSmsDetails != null)
                    {
                        string Csendsms = this.grdSmsDetails.GetFocusedRowCellDisplayText("Csendsms").ToString();
                        if (Csendsms == "N")
                        {
                            this.grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else
                        {
                            this.grdSmsDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            string Cindicator = this.grdSmsDetails.GetFocusedRowCellDisplayText("Cindicator").ToString();
                            if (string.IsNullOrWhiteSpace(Cindicator))
                                this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            else
                                this.grdSmsDetails.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                    }
                }
            }
        }

        public string GetTitle()
        {
            return "SMS & User Defined";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the last service client and detaches its two reply handlers, then detaches the
        /// grid handlers and releases the grid, editors and data contexts. Grid and layout fields
        /// are null afterwards, and only the two focus-change handlers test for that.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(this._MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getSmsUserDefineDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getSmsUserDefineDetailsCompletedEventArgs>(this._MasterProxy_getSmsUserDefineDetailsCompleted);
                _MasterProxy = null;
            }
            
            this.grvwSmsDetails.CellValueChanging -= grvwSmsDetails_CellValueChanging;
            this.grdSmsDetails.CurrentColumnChanged -= new DevExpress.Xpf.Grid.CurrentColumnChangedEventHandler(this.grdSmsDetails_CurrentColumnChanged);
            this.grdSmsDetails.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.grdSmsDetails_CurrentItemChanged);

            txtValue.Mask = null;
            txtValue = null;
            
            if (grdSmsDetails != null)
            {
                grdSmsDetails.DataContext = null;
                grdSmsDetails.TotalSummary.Clear();
                grdSmsDetails.ItemsSource = null;
                grdSmsDetails.Columns.Clear();
                grdSmsDetails = null;
                grvwSmsDetails = null;
            }
            grpUserDefined = null;
            _static = null;
            lcdpidcond = null;
            _CancelFlag = false;

            // Lets InitializeComponent load the XAML again if it is called on this instance.
            this._contentLoaded = false;

            this._CurrActionControl = null;
            this._CurrActionControl1 = null;
            this._CurrCRUDControl = null;

            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        public void IntializeCRUD()
        { }

        /// <summary>
        /// Depth-first over the visual tree, yielding each match before its descendants and still
        /// searching inside matches. Evaluation is lazy, so the tree is read only as the caller
        /// enumerates.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; ++i)
            {
                var child = VisualTreeHelper.GetChild(d, i);
                if (child is T)
                {
                    yield return (T)child;
                }
                foreach (var grandChild in GetChildren<T>(child))
                {
                    yield return grandChild;
                }
            }
        }


    }

   
}
