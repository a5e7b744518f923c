/*
 * A WPF user control that shows a row of operation buttons, held as ButtonSettings in
 * ButtonSource, with a track bar whose thumb slides to the chosen button. A button click or an
 * Execute* call goes through SetButton to SetButtonIndex. That method checks the button is
 * enabled, records the new CurrFormState and CurrButtonState, may ask for confirmation, and starts
 * a 500 ms animation of the thumb. When the animation completes, PerformOperation runs the host's
 * matching Func<bool> callback and raises FormStateChanged. Entering Add or Edit disables the
 * other buttons after saving their enabled flags in OldEnabledButton, and returning to idle
 * restores those flags.
 */
using FenraTo.CustomControl;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Collections.Specialized;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace AppControls
{
	/// <summary>
	/// Interaction logic for Operations.xaml
	/// </summary>
	public partial class Operations : UserControl
	{
		#region Properties
		/// <summary>
		/// Decides which callback PerformOperation runs when the thumb animation completes. It is
		/// set by the state setters and the Save, Delete and Cancel branches of SetButtonIndex.
		/// </summary>
		public ButtonType CurrButtonState = ButtonType.Cancel;
		/// <summary>
		/// Holds the answer from the most recent confirmation dialog shown by SetButtonIndex for
		/// Save, Delete or Cancel.
		/// </summary>
		ErrorWindow.Result result;
		/// <summary>
		/// Raised when the control loads, after every PerformOperation, when Refresh is chosen, and
		/// once for each validation phase of Save; the args carry this control so handlers can read
		/// CurrFormState.
		/// </summary>
		public event EventHandler<FormStateChangedArgs> FormStateChanged;

		/// <summary>
		/// True only while the template thumb captured by PART_Thumb_Loaded is being dragged; false
		/// before that thumb has loaded.
		/// </summary>
		private bool IsDragging
		{
			get
			{
				if ((PART_Thumb != null) && (PART_Thumb.IsDragging))
					return true;

				return false;
			}
		}

		/// <summary>
		/// Host screens assign these callbacks. PerformOperation calls the one that matches
		/// CurrButtonState, and for most types shows a "Function Missing" box when it is null.
		/// Return values are stored in locals and never change control flow here. ValidateFunc is
		/// different: SetButtonIndex calls it before the Save confirmation, and false stops the
		/// save.
		/// </summary>
		public Func<bool> AddFunc = null;
		public Func<bool> EditFunc = null;
		public Func<bool> DeleteFunc = null;
		public Func<bool> SaveFunc = null;
		public Func<bool> CancelFunc = null;
		public Func<bool> SearchFunc = null;
		public Func<bool> ExcelFunc = null;
		public Func<bool> ExportFunc = null;
		public Func<bool> ImportFunc = null;
		public Func<bool> ValidateFunc = null;
		public Func<bool> PrintFunc = null;
		public Func<bool> MailFunc = null;
		public Func<bool> RefreshFunc = null;
		public Func<bool> BrowseFunc = null;
		public Func<bool> InfoFunc = null;
		public Func<bool> ScheduledJobFunc = null;
		public Func<bool> SettingsFunc = null;
		public Func<bool> LinkFunc = null;
		// Set by screens that offer a sample file (003 BenToClient, PoaMarginPledgeRequest); run for
		// ButtonType.SampleFile as ActionControl runs its own.
		public Func<bool> SampleFileFunc = null;

		/// <summary>
		/// Becomes true in AddCancel. The Show* callbacks call AddCancel only while it is false, so
		/// the first optional button set from markup or code also appends a single Cancel.
		/// </summary>
		private bool _ButtonCollectionModified = false;
		/// <summary>
		/// Given focus again when the user answers No to the Save dialog or declines the Cancel
		/// dialog, so editing can continue.
		/// </summary>
		public Control control = null;
		/// <summary>
		/// When the user answers No to the Save dialog, the grid's current column is moved to
		/// _ColumnBase and its editor is reopened; both are skipped if the grid is null.
		/// </summary>
		public GridControl _MyGridControl = null;
		public ColumnBase _ColumnBase = null;
		/// <summary>
		/// The track bar's thumb, captured from the template when it loads; IsDragging reads it.
		/// </summary>
		private Thumb PART_Thumb = null;
		/// <summary>
		/// Snapshots of enabled flags taken by DisableOtherButtons and consumed by
		/// DisableOldButton. Several entries for one type can build up, and the first one recorded
		/// wins.
		/// </summary>
		List<OldButtonType> OldEnabledButton = new List<OldButtonType>();

		/// <summary>
		/// Builds an empty ButtonSource and wires the handlers. Buttons appear only later, through
		/// CurrCRUDStyle or the Show* properties. Any exception is reported in a message box
		/// instead of being thrown to the page that hosts the control.
		/// </summary>
		public Operations()
		{
			try
			{
				// Shortcut setup uses application settings, so it is skipped in the designer.
				if (!DesignerProperties.GetIsInDesignMode(this))
				{
					MySettings.SetShortcuts();
				}
				InitializeComponent();
				// Attaching CollectionChanged here means every later Add or Remove recomputes the
				// track bar maximum and the panel width through AddButtonsIndex.
				ButtonSource = new ButtonCollection();
				ButtonSource.CollectionChanged += ButtonSource_CollectionChanged;
				// The XAML binds to this control's own properties (ButtonSource, Theme and so on),
				// so the control is its own DataContext.
				this.DataContext = this;
				this.IsEnabledChanged += Operations_IsEnabledChanged;
				this.Loaded += Operations_Loaded;
				CurrButtonState = ButtonType.Cancel;
				this.KeyDown += Operations_KeyDown;
			}
			catch (Exception ex)
			{
				MessageBox.Show("Operations could not be initialized: " + ex.Message);
			}
		}

		#region Dependency Properties

		/// <summary>
		/// Returns the instance itself, so bindings can reach the control object through the
		/// DataContext.
		/// </summary>
		public Operations Current
		{
			get
			{
				return this;
			}
		}

		public object UID { get; set; }

		/// <summary>
		/// Defaults to true. Setting it to false hides Add through ButtonSource.Hide, and setting
		/// it back to true does nothing. Unlike the optional buttons below, this never adds a
		/// button or calls AddCancel. Afterwards the thumb is animated back to Cancel if a Cancel
		/// button exists.
		/// </summary>
		public static readonly DependencyProperty ShowAddProperty = DependencyProperty.Register("ShowAdd", typeof(bool), typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
			{
				Operations _Segment = (Operations)src;
				if (!(bool)d.NewValue)
					_Segment.ButtonSource.Hide(ButtonType.Add);
				if (_Segment.HasButton(ButtonType.Cancel))
					_Segment.SetTrackBarValue(ButtonType.Cancel);
			})));

		/// <summary>
		/// Determines if "Edit" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowEditProperty = DependencyProperty.Register("ShowEdit", typeof(bool), typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;

			// Same as ShowAdd for Edit: false hides the button, true changes nothing, and the
			// thumb returns to Cancel when that button exists.
			if (!(bool)d.NewValue)
				_Segment.ButtonSource.Hide(ButtonType.Edit);
			if (_Segment.HasButton(ButtonType.Cancel))
				_Segment.SetTrackBarValue(ButtonType.Cancel);
		})));

		/// <summary>
		/// Determines if "Delete" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowDeleteProperty = DependencyProperty.Register("ShowDelete", typeof(bool), typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// The first Show* callback appends Cancel before anything else. CurrCRUDStyleChanged
			// also calls AddCancel directly.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			// False removes Delete from the collection rather than hiding it. True adds nothing,
			// so Delete exists only when the CRUD style created it.
			if (!(bool)d.NewValue)
				_Segment.ButtonSource.Remove(ButtonType.Delete);
		})));

		/// <summary>
		/// Determines if "Excell" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowExcelProperty = DependencyProperty.Register("ShowExcel", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Each optional button follows this pattern: make sure Cancel exists, then append on
			// true or remove on false. WPF runs the callback only when the value really changes,
			// so setting true twice does not add a second Excel button. Buttons are appended after
			// Cancel. For example, Default style followed by ShowExcel=true gives Add, Edit,
			// Delete, Save, Cancel, Excel.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Excel });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Excel);
		})));

		/// <summary>
		/// Determines if "Master" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowBrowseProperty = DependencyProperty.Register("ShowBrowse", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern as ShowExcel, for Browse.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Browse });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Browse);
		})));

		/// <summary>
		/// Determines if "Mail" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowMailProperty = DependencyProperty.Register("ShowMail", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Mail.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Mail });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Mail);
		})));

		/// <summary>
		/// Determines if "Info" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowInfoProperty = DependencyProperty.Register("ShowInfo", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Info.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Info });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Info);
		})));

		/// <summary>
		/// Determines if "Search" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowSearchProperty = DependencyProperty.Register("ShowSearch", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Search.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Search });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Search);
		})));

		/// <summary>
		/// Determines if "Refresh" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowRefreshProperty = DependencyProperty.Register("ShowRefresh", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Refresh.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Refresh });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Refresh);
		})));

		/// <summary>
		/// Determines if "ScheduleJob" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowScheduleJobProperty = DependencyProperty.Register("ShowScheduleJob", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for ScheduleJob.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.ScheduleJob });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.ScheduleJob);
		})));

		/// <summary>
		/// Determines if "Print" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowPrintProperty = DependencyProperty.Register("ShowPrint", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Print.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Print });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Print);
		})));

		/// <summary>
		/// Determines if "Export" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowExportProperty = DependencyProperty.Register("ShowExport", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Export.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();

			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Export });
			}

			else
				_Segment.ButtonSource.Remove(ButtonType.Export);
		})));

		/// <summary>
		/// Determines if "Import" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowImportProperty = DependencyProperty.Register("ShowImport", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Import.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Import });
			}

			else
				_Segment.ButtonSource.Remove(ButtonType.Import);

		})));

		/// <summary>
		/// Determines if "Settings" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowSettingsProperty = DependencyProperty.Register("ShowSettings", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Settings.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Settings });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Settings);
		})));

		/// <summary>
		/// Determines if "Link" Operation can be shown.
		/// </summary>
		public static readonly DependencyProperty ShowLinkProperty = DependencyProperty.Register("ShowLink", typeof(bool), typeof(Operations), new PropertyMetadata(false, new PropertyChangedCallback((src, d) =>
		{
			Operations _Segment = (Operations)src;
			// Same append-or-remove pattern, for Link.
			if (!_Segment._ButtonCollectionModified)
				_Segment.AddCancel();
			if ((bool)d.NewValue)
			{
				_Segment.ButtonSource.Add(new ButtonSettings { ButtonType = ButtonType.Link });
			}
			else
				_Segment.ButtonSource.Remove(ButtonType.Link);
		})));

		/// <summary>
		/// Setting a value through these wrappers calls SetValue, which triggers the callbacks
		/// above.
		/// </summary>
		public bool ShowAdd
		{
			get { return (bool)GetValue(ShowAddProperty); }
			set { SetValue(ShowAddProperty, value); }
		}

		public bool ShowEdit
		{
			get { return (bool)GetValue(ShowEditProperty); }
			set { SetValue(ShowEditProperty, value); }
		}

		public bool ShowDelete
		{
			get { return (bool)GetValue(ShowDeleteProperty); }
			set { SetValue(ShowDeleteProperty, value); }
		}

		public bool ShowExcel
		{
			get { return (bool)GetValue(ShowExcelProperty); }
			set { SetValue(ShowExcelProperty, value); }
		}

		public bool ShowBrowse
		{
			get { return (bool)GetValue(ShowBrowseProperty); }
			set { SetValue(ShowBrowseProperty, value); }
		}

		public bool ShowMail
		{
			get { return (bool)GetValue(ShowMailProperty); }
			set { SetValue(ShowMailProperty, value); }
		}

		public bool ShowInfo
		{
			get { return (bool)GetValue(ShowInfoProperty); }
			set { SetValue(ShowInfoProperty, value); }
		}

		public bool ShowSearch
		{
			get { return (bool)GetValue(ShowSearchProperty); }
			set { SetValue(ShowSearchProperty, value); }
		}

		public bool ShowRefresh
		{
			get { return (bool)GetValue(ShowRefreshProperty); }
			set { SetValue(ShowRefreshProperty, value); }
		}

		public bool ShowScheduleJob
		{
			get { return (bool)GetValue(ShowScheduleJobProperty); }
			set { SetValue(ShowScheduleJobProperty, value); }
		}

		public bool ShowPrint
		{
			get { return (bool)GetValue(ShowPrintProperty); }
			set { SetValue(ShowPrintProperty, value); }
		}

		public bool ShowExport
		{
			get { return (bool)GetValue(ShowExportProperty); }
			set { SetValue(ShowExportProperty, value); }
		}

		public bool ShowImport
		{
			get { return (bool)GetValue(ShowImportProperty); }
			set { SetValue(ShowImportProperty, value); }
		}

		public bool ShowSettings
		{
			get { return (bool)GetValue(ShowSettingsProperty); }
			set { SetValue(ShowSettingsProperty, value); }
		}

		public bool ShowLink
		{
			get { return (bool)GetValue(ShowLinkProperty); }
			set { SetValue(ShowLinkProperty, value); }
		}

		/// <summary>
		/// Registered under the name "CurrFormState". The callback keeps OldFormState as the last
		/// state that is not a validation state. Example: IsIdeal to AddingNew sets OldFormState to
		/// IsIdeal. AddingNew to ValidationStarted sets it to AddingNew. ValidationStarted back to
		/// AddingNew is skipped because the old value is a validation state, so OldFormState stays
		/// AddingNew.
		/// </summary>
		public static readonly DependencyProperty FormStateProperty = DependencyProperty.Register("CurrFormState", typeof(FormStates), typeof(Operations),
			new PropertyMetadata(FormStates.IsIdeal, new PropertyChangedCallback((src, e) =>
			{
				Operations _Segment = (Operations)src;
				FormStates oldValue = (FormStates)e.OldValue;
				if (oldValue != FormStates.ValidationStarted &&
				oldValue != FormStates.ValidationFailed &&
				oldValue != FormStates.ValidationSuccessful)
				{
					_Segment.OldFormState = (FormStates)e.OldValue;
				}
			})));

		/// <summary>
		/// Default is IsIdeal. It is written only by the CurrFormState callback in the shown code.
		/// </summary>
		public static readonly DependencyProperty OldFormStateProperty = DependencyProperty.Register("OldFormState", typeof(FormStates), typeof(Operations), new PropertyMetadata(FormStates.IsIdeal));
		public FormStates CurrFormState
		{
			get
			{
				return (FormStates)GetValue(FormStateProperty);
			}
			set
			{
				SetValue(FormStateProperty, value);
			}
		}

		public FormStates OldFormState
		{
			get
			{
				return (FormStates)GetValue(OldFormStateProperty);
			}
			set
			{
				SetValue(OldFormStateProperty, value);
			}
		}

		/// <summary>
		/// Every change rebuilds the whole button set through CurrCRUDStyleChanged.
		/// </summary>
		public static readonly DependencyProperty CurrCRUDStyleProperty = DependencyProperty.Register("CurrCRUDStyle", typeof(CRUDStyle), typeof(Operations), new PropertyMetadata(CRUDStyle.None, new PropertyChangedCallback((src, e) =>
			{
				Operations _Segment = (Operations)src;
				_Segment.CurrCRUDStyleChanged((CRUDStyle)e.NewValue);
			})));
		public CRUDStyle CurrCRUDStyle
		{
			get
			{
				return (CRUDStyle)GetValue(CurrCRUDStyleProperty);
			}
			set
			{
				SetValue(CurrCRUDStyleProperty, value);
			}
		}

		/// <summary>
		/// Clears ButtonSource, adds the buttons for the style, then appends Cancel. Results:
		/// Default gives Add, Edit, Delete, Save with Save disabled. OnlyEdit gives Edit, Save with
		/// Save disabled. OnlySave gives Save. NoDelete gives Add, Edit, Save with Save disabled.
		/// OnlySaveAndDelete gives Save, Delete. None gives Cancel alone. Clearing also drops
		/// buttons added earlier through Show* properties, so setting the style after them removes
		/// those buttons.
		/// </summary>
		private void CurrCRUDStyleChanged(CRUDStyle vValue)
		{

			ButtonSource.Clear();
			// Default is handled by this separate if. It matches none of the else-if branches
			// below, so Default gets no second set of buttons.
			if (vValue == CRUDStyle.Default)
			{
				AddAllButtons();
				GetButton(ButtonType.Save).IsEnabled = false;
			}

			if (vValue == CRUDStyle.OnlyEdit)
			{
				AddEditSave();
				GetButton(ButtonType.Save).IsEnabled = false;
			}
			else if (vValue == CRUDStyle.OnlySave)
			{
				AddOnlySave();
			}
			else if (vValue == CRUDStyle.NoDelete)
			{
				AddAllExceptDelete();
				GetButton(ButtonType.Save).IsEnabled = false;
			}
			else if (vValue == CRUDStyle.OnlySaveAndDelete)
			{
				AddSaveAndDelete();
			}
			// Runs for every style, so Cancel is always last and always present. It also marks the
			// collection modified, so later Show* callbacks do not add a second Cancel.
			AddCancel();
		}

		/// <summary>
		/// Registered as "ButtonSource" with a null default; the constructor assigns the instance.
		/// </summary>
		public static readonly DependencyProperty MyPropertyProperty = DependencyProperty.Register("ButtonSource", typeof(ButtonCollection),
			typeof(Operations), new PropertyMetadata(null));

		public ButtonCollection ButtonSource
		{
			get
			{
				return (ButtonCollection)GetValue(MyPropertyProperty);
			}
			set
			{
				SetValue(MyPropertyProperty, value);
			}
		}

		/// <summary>
		/// The default white brush sits in the metadata, so every Operations instance shares the
		/// same default object until Theme is set.
		/// </summary>
		public static readonly DependencyProperty ThemeProperty = DependencyProperty.Register("Theme", typeof(Brush),
			typeof(Operations), new PropertyMetadata(new SolidColorBrush(Colors.White)));

		public Brush Theme
		{
			get
			{
				return (Brush)GetValue(ThemeProperty);
			}
			set
			{
				SetValue(ThemeProperty, value);
			}
		}
		/// <summary>
		/// Keeps the Edit button's enabled flag in step with the property when that button exists.
		/// ExecuteEdit also checks the property, so keyboard or code calls are refused too.
		/// </summary>
		public static readonly DependencyProperty AllowEditingProperty = DependencyProperty.Register("AllowEditing", typeof(bool),
			typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
			{
				Operations _operations = (Operations)src;
				if (_operations.HasButton(ButtonType.Edit))
				{
					_operations.GetButton(ButtonType.Edit).IsEnabled = (bool)d.NewValue;
				}
			})));
		public bool AllowEditing
		{
			get
			{
				return (bool)GetValue(AllowEditingProperty);
			}
			set
			{
				SetValue(AllowEditingProperty, value);
			}
		}

		/// <summary>
		/// Same for Delete; ExecuteDelete also checks AllowDeleting.
		/// </summary>
		public static readonly DependencyProperty AllowDeletingProperty = DependencyProperty.Register("AllowDeleting", typeof(bool),
			typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
			{
				Operations _operations = (Operations)src;
				if (_operations.HasButton(ButtonType.Delete))
				{
					_operations.GetButton(ButtonType.Delete).IsEnabled = (bool)d.NewValue;
				}
			})));
		public bool AllowDeleting
		{
			get
			{
				return (bool)GetValue(AllowDeletingProperty);
			}
			set
			{
				SetValue(AllowDeletingProperty, value);
			}
		}

		/// <summary>
		/// Same for Add; ExecuteAdd also checks AllowAdding.
		/// </summary>
		public static readonly DependencyProperty AllowAddingProperty = DependencyProperty.Register("AllowAdding", typeof(bool),
			typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
			{
				Operations _operations = (Operations)src;
				if (_operations.HasButton(ButtonType.Add))
				{
					_operations.GetButton(ButtonType.Add).IsEnabled = (bool)d.NewValue;
				}
			})));
		public bool AllowAdding
		{
			get
			{
				return (bool)GetValue(AllowAddingProperty);
			}
			set
			{
				SetValue(AllowAddingProperty, value);
			}
		}

		/// <summary>
		/// Same for Save. ExecuteSave checks it, and in OnlySave style SetStateIdeal sets Save's
		/// enabled flag from it.
		/// </summary>
		public static readonly DependencyProperty AllowSavingProperty = DependencyProperty.Register("AllowSaving", typeof(bool),
			typeof(Operations), new PropertyMetadata(true, new PropertyChangedCallback((src, d) =>
			{
				Operations _operations = (Operations)src;
				if (_operations.HasButton(ButtonType.Save))
				{
					_operations.GetButton(ButtonType.Save).IsEnabled = (bool)d.NewValue;
				}
			})));

		public bool AllowSaving
		{
			get
			{
				return (bool)GetValue(AllowSavingProperty);
			}
			set
			{
				SetValue(AllowSavingProperty, value);
			}
		}
		#endregion
		#endregion

		#region Public Methods

		/// <summary>
		/// Appends Cancel, then animates the thumb to it. The ButtonType overload of
		/// SetTrackBarValue reads GetButton(...).Index and would fail if Cancel were missing, so
		/// the append must come first. The flag stops the Show* callbacks from adding Cancel again.
		/// </summary>
		private void AddCancel()
		{
			ButtonSettings _CancelBtn = new ButtonSettings();
			_CancelBtn.ButtonType = ButtonType.Cancel;
			ButtonSource.Add(_CancelBtn);
			SetTrackBarValue(ButtonType.Cancel);
			_ButtonCollectionModified = true;

		}

		/// <summary>
		/// Used by Default style: Add, Edit, Delete, Save in that order.
		/// </summary>
		private void AddAllButtons()
		{
			ButtonSettings _AddBtn = new ButtonSettings();
			_AddBtn.ButtonType = ButtonType.Add;
			ButtonSource.Add(_AddBtn);

			ButtonSettings _EditBtn = new ButtonSettings();
			_EditBtn.ButtonType = ButtonType.Edit;
			ButtonSource.Add(_EditBtn);

			ButtonSettings _DeleteBtn = new ButtonSettings();
			_DeleteBtn.ButtonType = ButtonType.Delete;
			ButtonSource.Add(_DeleteBtn);

			ButtonSettings _SaveBtn = new ButtonSettings();
			_SaveBtn.ButtonType = ButtonType.Save;
			ButtonSource.Add(_SaveBtn);
		}

		/// <summary>
		/// Used by OnlyEdit style.
		/// </summary>
		private void AddEditSave()
		{
			ButtonSettings _EditBtn = new ButtonSettings();
			_EditBtn.ButtonType = ButtonType.Edit;
			ButtonSource.Add(_EditBtn);

			ButtonSettings _SaveBtn = new ButtonSettings();
			_SaveBtn.ButtonType = ButtonType.Save;
			ButtonSource.Add(_SaveBtn);
		}

		/// <summary>
		/// Used by OnlySave style.
		/// </summary>
		private void AddOnlySave()
		{
			ButtonSettings _SaveBtn = new ButtonSettings();
			_SaveBtn.ButtonType = ButtonType.Save;
			ButtonSource.Add(_SaveBtn);
		}

		/// <summary>
		/// Used by NoDelete style: Add, Edit, Save.
		/// </summary>
		private void AddAllExceptDelete()
		{
			ButtonSettings _AddBtn = new ButtonSettings();
			_AddBtn.ButtonType = ButtonType.Add;
			ButtonSource.Add(_AddBtn);

			ButtonSettings _EditBtn = new ButtonSettings();
			_EditBtn.ButtonType = ButtonType.Edit;
			ButtonSource.Add(_EditBtn);

			ButtonSettings _SaveBtn = new ButtonSettings();
			_SaveBtn.ButtonType = ButtonType.Save;
			ButtonSource.Add(_SaveBtn);
		}

		/// <summary>
		/// Used by OnlySaveAndDelete style; Save comes before Delete here.
		/// </summary>
		private void AddSaveAndDelete()
		{
			ButtonSettings _SaveBtn = new ButtonSettings();
			_SaveBtn.ButtonType = ButtonType.Save;
			ButtonSource.Add(_SaveBtn);

			ButtonSettings _DeleteBtn = new ButtonSettings();
			_DeleteBtn.ButtonType = ButtonType.Delete;
			ButtonSource.Add(_DeleteBtn);
		}

		/// <summary>
		/// Puts the form into the "Search" state.
		/// </summary>
		private void SetSearchBtn()
		{
			// The state setters only record the state. The matching callback runs later, from
			// PerformOperation, once the thumb animation completes.
			CurrFormState = FormStates.Searching;
			CurrButtonState = ButtonType.Search;

		}

		/// <summary>
		/// Puts the form into the "Print" state.
		/// </summary>
		private void SetPrintBtn()
		{
			CurrFormState = FormStates.Printing;
			CurrButtonState = ButtonType.Print;
		}

		/// <summary>
		/// Puts the form into the "Mail" state.
		/// </summary>
		private void SetMailBtn()
		{
			CurrFormState = FormStates.Mailing;
			CurrButtonState = ButtonType.Mail;
		}

		/// <summary>
		/// Puts the form into the "Refresh" state and raises FormStateChanged.
		/// </summary>
		private void SetRefreshBtn()
		{
			// Listeners are notified now with Refreshing, and PerformOperation notifies them again
			// after the refresh callback has run.
			CurrFormState = FormStates.Refreshing;
			CurrButtonState = ButtonType.Refresh;
			if (FormStateChanged != null)
				FormStateChanged(this, new FormStateChangedArgs(this));
		}

		/// <summary>
		/// Puts the form into the "Info" state.
		/// </summary>
		private void SetInfoBtn()
		{
			CurrFormState = FormStates.ShowingInfo;
			CurrButtonState = ButtonType.Info;
		}

		/// <summary>
		/// Puts the form into the "Excel" state.
		/// </summary>
		private void SetExcelBtn()
		{
			CurrFormState = FormStates.Excelling;
			CurrButtonState = ButtonType.Excel;
		}

		/// <summary>
		/// Puts the form into the "Browse" state.
		/// </summary>
		private void SetBrowseBtn()
		{
			CurrFormState = FormStates.Browsing;
			CurrButtonState = ButtonType.Browse;
		}

		/// <summary>
		/// Puts the form into the "Export" state.
		/// </summary>
		private void SetExportBtn()
		{
			CurrFormState = FormStates.Exporting;
			CurrButtonState = ButtonType.Export;
		}

		/// <summary>
		/// Puts the form into the "Import" state.
		/// </summary>
		private void SetImportBtn()
		{
			CurrFormState = FormStates.Importing;
			CurrButtonState = ButtonType.Import;
		}

		/// <summary>
		/// Puts the form into the "Add" state and disables the other buttons.
		/// </summary>
		private void SetAddBtn()
		{
			// Each button passes through DisableOtherButtons. Save and Cancel end enabled; every
			// other button is snapshotted, then disabled.
			CurrFormState = FormStates.AddingNew;
			CurrButtonState = ButtonType.Add;
			foreach (ButtonSettings btn in ButtonSource)
			{
				DisableOtherButtons(btn);
			}
		}

		/// <summary>
		/// Puts the form into the "Edit" state and disables the other buttons.
		/// </summary>
		public void OnEditClick()
		{
			// Public so hosts can enter edit mode directly; CancelTransaction also uses it to
			// reapply the edit layout.
			CurrFormState = FormStates.UpdatingPrevious;
			CurrButtonState = ButtonType.Edit;
			foreach (ButtonSettings btn in ButtonSource)
			{
				DisableOtherButtons(btn);
			}
		}

		/// <summary>
		/// Puts the form into the "Delete" state.
		/// </summary>
		private void OnDelClick()
		{
			// Enables every button except Save and takes no snapshots. Save keeps whatever enabled
			// flag it had.
			CurrFormState = FormStates.Deleting;
			CurrButtonState = ButtonType.Delete;
			foreach (ButtonSettings btn in ButtonSource)
			{
				if (btn.ButtonType != ButtonType.Save)
				{
					btn.IsEnabled = true;
				}
			}
		}

		/// <summary>
		/// Restores each button from its first snapshot. Buttons that have no snapshot end up
		/// disabled. OnlySave style is skipped, because that style never takes snapshots.
		/// </summary>
		private void TrackBarButton()
		{
			if (!(CurrCRUDStyle == CRUDStyle.OnlySave))
			{
				foreach (ButtonSettings ButtonSettings in ButtonSource)
				{
					DisableOldButton(ButtonSettings);
				}
			}
		}

		/// <summary>
		/// Returns the form to the idle state.
		/// </summary>
		private void SetStateIdeal()
		{
			// Returns to IsIdeal. In OnlySave style only Cancel (disabled) and Save (follows
			// AllowSaving) are touched. In other styles each button gets DisableOtherButtons, then
			// DisableOldButton. Trace: Edit was true before SetAddBtn stored a true snapshot and
			// disabled it; here a second snapshot (false) is added, but the first one (true) is
			// restored and both are cleared. Save and Cancel get no snapshot, so they end up
			// disabled.
			CurrFormState = FormStates.IsIdeal;
			if (CurrCRUDStyle == CRUDStyle.OnlySave)
			{
				foreach (ButtonSettings _btn in ButtonSource)
				{
					if (_btn.ButtonType == ButtonType.Cancel)
					{
						_btn.IsEnabled = false;
					}
					else if (_btn.ButtonType == ButtonType.Save)
					{
						_btn.IsEnabled = AllowSaving;
					}
				}
			}
			else
			{
				foreach (ButtonSettings _btn in ButtonSource)
				{
					DisableOtherButtons(_btn);
					DisableOldButton(_btn);
				}
			}
		}

		/// <summary>
		/// Puts the form into the "Schedule Job" state.
		/// </summary>
		private void SetScheduledJobBtn()
		{
			// Sets ScheduledJobbing; PerformOperation later calls ScheduledJobFunc.
			CurrFormState = FormStates.ScheduledJobbing;
			CurrButtonState = ButtonType.ScheduleJob;
		}

		/// <summary>
		/// Restores a button's enabled state from the first snapshot saved for its type. If no
		/// snapshot exists, FirstOrDefault gives false, so the button is disabled. The snapshots for
		/// that type are discarded once restored.
		/// </summary>
		private void DisableOldButton(ButtonSettings btn)
		{
			btn.IsEnabled = OldEnabledButton.Where(o => o.OldBtnType == btn.ButtonType).Select(o => o.EnableState).FirstOrDefault();
			OldEnabledButton.RemoveAll(o => o.OldBtnType == btn.ButtonType);
		}

		/// <summary>
		/// Save and Cancel are always enabled. Every other button has its current state recorded
		/// and is then disabled. Snapshots accumulate until restored, so the first one recorded for a
		/// type is the one restored later.
		/// </summary>
		private void DisableOtherButtons(ButtonSettings btn)
		{
			if (btn.ButtonType == ButtonType.Cancel ||
				btn.ButtonType == ButtonType.Save)
			{
				btn.IsEnabled = true;
			}
			else
			{
				OldEnabledButton.Add(new OldButtonType
				{
					OldBtnType = btn.ButtonType,
					EnableState = btn.IsEnabled
				});
				btn.IsEnabled = false;
			}
		}

		/// <summary>
		/// Puts the form into the "Settings" state.
		/// </summary>
		private void SetSettingsBtn()
		{
			CurrFormState = FormStates.ExecuteSettings;
			CurrButtonState = ButtonType.Settings;
		}

		/// <summary>
		/// Puts the form into the "Link" state.
		/// </summary>
		private void SetLinkBtn()
		{
			CurrFormState = FormStates.ExecuteLink;
			CurrButtonState = ButtonType.Link;
		}

		#endregion

		#region shortcut

		bool _showShortCuts = false;

		/// <summary>
		/// Opens or closes each button's shortcut tooltip. While the tooltips are shown, enabled
		/// buttons display theirs above the button, using the button's ToolTip text when it is not
		/// blank. Disabled buttons have theirs collapsed.
		/// </summary>
		public bool ShowShortCuts
		{
			get { return _showShortCuts; }
			set
			{
				_showShortCuts = value;
				foreach (ButtonSettings CurBtn in ButtonSource)
				{
					ToolTip mToolTip = CurBtn.ButtonShortCut;
					mToolTip.IsOpen = _showShortCuts;
					if (_showShortCuts)
					{
						if (CurBtn.IsEnabled)
						{
							mToolTip.Visibility = Visibility.Visible;
							if (!string.IsNullOrWhiteSpace(CurBtn.ToolTip.ToString()))
							{
								mToolTip.Content = CurBtn.ToolTip;
								mToolTip.PlacementTarget = CurBtn.ButtonContent;
								mToolTip.Placement = PlacementMode.Top;
							}
						}
						else
							mToolTip.Visibility = Visibility.Collapsed;
					}
					else
						mToolTip.Closed -= mToolTip_Closed;
				}
			}
		}

		void mToolTip_Closed(object sender, RoutedEventArgs e)
		{

			ToolTip tt = (ToolTip)sender;
		}
		#endregion

		/// <summary>
		/// Reapplies the button layout of the current mode and moves the thumb there without
		/// running any callback, because the ButtonType overload of SetTrackBarValue only animates.
		/// Idle and Deleting return to idle. Other states, such as Searching, are left unchanged.
		/// </summary>
		public void CancelTransaction()
		{
			switch (CurrFormState)
			{
				case FormStates.AddingNew:
					SetTrackBarValue(ButtonType.Add);
					SetAddBtn();
					break;

				case FormStates.UpdatingPrevious:
					SetTrackBarValue(ButtonType.Edit);
					OnEditClick();
					break;

				case FormStates.IsIdeal:
				case FormStates.Deleting:
					SetTrackBarValue(ButtonType.Cancel);
					SetStateIdeal();
					break;
			}
		}

		/// <summary>
		/// Moves the thumb to Cancel and restores idle button states without calling CancelFunc.
		/// AfterSaveButtonSetting uses this after a save.
		/// </summary>
		public void CommitTransaction()
		{
			SetTrackBarValue(ButtonType.Cancel);
			SetStateIdeal();
		}


		/// <summary>
		/// Executes "Edit" button.
		/// </summary>
		public bool ExecuteEdit()
		{
			// Every Execute* method returns SetButton's result, which only means the button
			// exists. SetButtonIndex may still do nothing, for example when the button is disabled
			// or the user declines a dialog.
			bool Result = false;
			if (!IsEnabled || !AllowEditing)
				return Result;
			// Edit can only start from idle, so pressing it again while editing is ignored.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Edit);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Save" button.
		/// </summary>
		public bool ExecuteSave()
		{
			bool Result = false;
			if (!IsEnabled || !AllowSaving)
				return Result;
			// Save is accepted while adding or updating, or from idle in the OnlySave,
			// OnlySaveAndDelete and Default styles.
			if (CurrFormState == FormStates.AddingNew ||
				CurrFormState == FormStates.UpdatingPrevious)
			{
				Result = SetButton(ButtonType.Save);
			}
			else if (CurrCRUDStyle == CRUDStyle.OnlySave && CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Save);
			}
			else if (CurrCRUDStyle == CRUDStyle.OnlySaveAndDelete && CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Save);
			}
			else if (CurrCRUDStyle == CRUDStyle.Default && CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Save);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Search" button.
		/// </summary>
		public bool ExecuteSearch()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Search is allowed from idle and also in the middle of adding or updating.
			if (CurrFormState == FormStates.IsIdeal ||
				CurrFormState == FormStates.AddingNew ||
				CurrFormState == FormStates.UpdatingPrevious)
			{
				Result = SetButton(ButtonType.Search);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Cancel" button.
		/// </summary>
		public bool ExecuteCancel()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Cancel is accepted in any non-idle state, and from idle only in Default style.
			if (CurrFormState != FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Cancel);
			}
			else if (CurrCRUDStyle == CRUDStyle.Default && CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Cancel);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Add" button.
		/// </summary>
		public bool ExecuteAdd()
		{
			bool Result = false;
			if (!AllowAdding)
				return Result;
			// Add can only start from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Add);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Delete" button.
		/// </summary>
		public bool ExecuteDelete()
		{
			bool Result = false;
			if (!IsEnabled || !AllowDeleting)
				return Result;
			// Delete is allowed from idle or while updating, but not while adding.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Delete);
			}
			else if (CurrFormState == FormStates.UpdatingPrevious)
			{
				Result = SetButton(ButtonType.Delete);
			}

			return Result;
		}

		/// <summary>
		/// Executes "Export" button.
		/// </summary>
		public bool ExecuteExport()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Export has no state check; any state is accepted.
			Result = SetButton(ButtonType.Export);
			return Result;
		}

		/// <summary>
		/// Executes "Import" button.
		/// </summary>
		public bool ExecuteImport()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Import only from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Import);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Masters" button.
		/// </summary>
		public bool ExecuteBrowse()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Browse has no state check.
			Result = SetButton(ButtonType.Browse);
			return Result;
		}

		/// <summary>
		/// Executes "Refresh" button.
		/// </summary>
		public bool ExecuteRefresh()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Refresh only from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Refresh);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Print" button.
		/// </summary>
		public bool ExecutePrint()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Print only from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Print);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Info" button.
		/// </summary>
		public bool ExecuteInfo()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Info has no state check.
			Result = SetButton(ButtonType.Info);
			return Result;
		}

		/// <summary>
		/// Excutes "Settings" button.
		/// </summary>
		public bool ExecuteSettings()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Settings has no state check.
			Result = SetButton(ButtonType.Settings);
			return Result;
		}

		/// <summary>
		/// Executes "Excel" button.
		/// </summary>
		internal bool ExecuteExcel()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Excel only from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.Excel);
			}
			return Result;
		}

		/// <summary>
		/// Does nothing when the control has no button of that type.
		/// </summary>
		public void SetEnable(ButtonType vBtnType, bool vValue)
		{
			ButtonSettings btn = null;
			btn = GetButton(vBtnType);
			if (btn != null)
				btn.IsEnabled = vValue;
		}

		/// <summary>
		/// Executes "ScheduledJob" button.
		/// </summary>
		public bool ExecuteScheduledJob()
		{
			bool Result = false;
			if (!IsEnabled)
				return Result;
			// Schedule job only from idle.
			if (CurrFormState == FormStates.IsIdeal)
			{
				Result = SetButton(ButtonType.ScheduleJob);
			}
			return Result;
		}

		/// <summary>
		/// Executes "Link" button.
		/// </summary>
		/// <summary>
		/// MyKeyBoardManager sends Alt+Q here; Operations has no exit action, so the key is reported as
		/// not handled. Written from that caller.
		/// </summary>
		public bool ExecuteExit() { return false; }

		public bool ExecuteLink()
		{
			// Link has no state check.
			bool Result = false;
			if (!IsEnabled)
				return Result;
			Result = SetButton(ButtonType.Link);
			return Result;
		}

		#region Private Methods
		/// <summary>
		/// Animates the thumb to the button's index over 500 ms, and HoldEnd keeps the final value.
		/// No Completed handler is attached, so this overload never triggers PerformOperation. The
		/// button must exist, because GetButton returns null otherwise.
		/// </summary>
		private void SetTrackBarValue(ButtonType vBtnType)
		{
			DoubleAnimation anim = new DoubleAnimation
			{
				To = Convert.ToDouble(GetButton(vBtnType).Index),
				Duration = new Duration(new TimeSpan(0, 0, 0, 0, 500)),
				FillBehavior = FillBehavior.HoldEnd
			};
			Storyboard storyboard = new Storyboard();
			Storyboard.SetTarget(anim, trackBar);
			Storyboard.SetTargetProperty(anim, new PropertyPath("(EditStrategyBase.EditValueChangingBehavior)"));
			storyboard.Children.Add(anim);
			storyboard.Begin();
		}

		private bool HasButton(ButtonType vBtnType)
		{
			// Used before touching a button that a style or Show* property may not have created.
			return ButtonSource.Any(o => o.ButtonType == vBtnType);
		}

		/// <summary>
		/// Gives the track bar one step per button. Example: 5 buttons give a maximum of 4 and a
		/// panel width of 5 × 42 = 210.
		/// </summary>
		private void AddButtonsIndex()
		{
			((TrackBarEdit)trackBar).Maximum = ButtonSource.Count - 1;
			ButtonsPanel.Width = ButtonSource.Count * 42;
		}

		/// <summary>
		/// Returns null when no button of the type exists. SingleOrDefault throws
		/// InvalidOperationException if the collection holds more than one.
		/// </summary>
		public ButtonSettings GetButton(ButtonType vBtnType)
		{
			ButtonSettings settings;
			settings = ButtonSource.SingleOrDefault(o => o.ButtonType == vBtnType);
			return settings;
		}

		/// <summary>
		/// Reports whether the button exists; the actual work happens in SetButtonIndex.
		/// </summary>
		private bool SetButton(ButtonType vBtnType)
		{
			bool IsFound = false;
			ButtonSettings settings = GetButton(vBtnType);
			if (settings != null)
			{
				IsFound = true;
				SetButtonIndex(GetButton(vBtnType));
			}
			return IsFound;
		}

		/// <summary>
		/// The shared dispatcher for clicks and Execute* calls. A disabled button is ignored. For
		/// plain buttons, the state setter runs, then the final animation starts, and
		/// PerformOperation follows when it completes. Save, Delete and Cancel handle their own
		/// dialogs and return early.
		/// </summary>
		private void SetButtonIndex(ButtonSettings vButtonSettings)
		{
			string _ButtonText = vButtonSettings.Name;
			double index = vButtonSettings.Index;
			if (vButtonSettings.IsEnabled)
			{
				DevExpress.Xpf.Editors.TrackBarEdit _trackBar = null;
				_trackBar = trackBar;

				switch (vButtonSettings.ButtonType)
				{
					case ButtonType.Add:
						SetAddBtn();
						break;
					case ButtonType.Save:
						// The validation phases are shown to listeners as temporary states, and
						// the real state is restored after each one. The CurrFormState callback
						// skips validation states, so OldFormState keeps the state from before
						// validation. A failed validation returns before any dialog or animation.
						if (ValidateFunc != null)
						{
							var tempState = CurrFormState;
							CurrFormState = FormStates.ValidationStarted;
							if (FormStateChanged != null)
							{
								FormStateChanged(this, new FormStateChangedArgs(this));
							}
							CurrFormState = tempState;
							if (!ValidateFunc())
							{
								CurrFormState = FormStates.ValidationFailed;
								if (FormStateChanged != null)
								{
									FormStateChanged(this, new FormStateChangedArgs(this));
								}
								CurrFormState = tempState;
								return;
							}
							else
							{
								CurrFormState = FormStates.ValidationSuccessful;
								if (FormStateChanged != null)
								{
									FormStateChanged(this, new FormStateChangedArgs(this));
								}
								CurrFormState = tempState;
							}
						}
						// Save is also the button that confirms a delete, so after a confirmed
						// Delete the dialog asks about "Delete" instead of "Save".
						string saveOrDelete = (CurrFormState == FormStates.Deleting) ? "Delete" : "Save";
						result = MessageHelper.Show("Do you want to " + saveOrDelete + " this record?",
							saveOrDelete + " Confirmation", MsgBoxBtnType.YesNoCancel);
						// Yes restores the snapshotted button states and animates.
						// PerformOperation then calls SaveFunc. CurrFormState is left as it was,
						// so getCRUDString still tells the host what kind of save it was.
						if (result == ErrorWindow.Result.Yes)
						{
							CurrButtonState = ButtonType.Save;
							TrackBarButton();
							SetTrackBarValue(index, _trackBar);
						}
						else if (result == ErrorWindow.Result.No)
						{
							// No keeps the form in its current mode and puts the user back into
							// the grid cell or the given control.
							if (_MyGridControl != null)
							{
								_MyGridControl.CurrentColumn = _ColumnBase;
								_MyGridControl.View.ShowEditor();
							}
							if (control != null)
							{
								if (control != null) control.Focus();
							}
							return;
						}
						else if (result == ErrorWindow.Result.Cancel)
						{
							// Cancel calls CancelFunc directly, with no animation and no change of
							// state.
							if (CancelFunc != null)
							{
								Boolean status = CancelFunc();
							}
						}
						return;
					case ButtonType.Edit:
						OnEditClick();
						break;
					case ButtonType.Delete:
						// Yes moves to Deleting and enables every button except Save. The
						// animation then makes PerformOperation call DeleteFunc. No leaves
						// everything as it was.
						result = MessageHelper.Show("Are you sure you want to delete this record?",
							"Delete Confirmation", MsgBoxBtnType.YesNo);
						if (result == ErrorWindow.Result.Yes)
						{
							CurrFormState = FormStates.Deleting;
							CurrButtonState = ButtonType.Delete;
							OnDelClick();
							SetTrackBarValue(index, _trackBar);
						}
						return;
					case ButtonType.Search:
						SetSearchBtn();
						break;
					case ButtonType.Excel:
						SetExcelBtn();
						break;
					case ButtonType.Refresh:
						SetRefreshBtn();
						break;
					case ButtonType.Info:
						SetInfoBtn();
						break;
					case ButtonType.Mail:
						SetMailBtn();
						break;
					case ButtonType.Print:
						SetPrintBtn();
						break;
					case ButtonType.Export:
						SetExportBtn();
						break;
					case ButtonType.Import:
						SetImportBtn();
						break;
					case ButtonType.Browse:
						SetBrowseBtn();
						break;
					case ButtonType.Cancel:
						// A confirmation is asked only when the thumb is not already sitting on
						// Cancel.
						double cancelIndex = Convert.ToDouble(GetButton(ButtonType.Cancel).Index);
						if (!(((TrackBarEdit)trackBar).Value == cancelIndex))
							result = MessageHelper.Show("Are you sure to Cancel this Operation?",
								"Close Confirmation", MsgBoxBtnType.YesNo);
						// Yes returns to idle and animates; PerformOperation then calls CancelFunc
						// and sets IsIdeal. Otherwise only the given control gets focus back.
						if (result == ErrorWindow.Result.Yes)
						{
							CurrButtonState = ButtonType.Cancel;
							SetStateIdeal();
							SetTrackBarValue(index, _trackBar);
						}
						else
						{
							if (control != null)
							{
								if (control != null)
								{
									control.Focus();
								}
							}
						}
						return;
					case ButtonType.ScheduleJob:
						SetScheduledJobBtn();
						break;
					case ButtonType.Settings:
						SetSettingsBtn();
						break;
					case ButtonType.Link:
						SetLinkBtn();
						break;
				}

				// The plain buttons end here, and PerformOperation runs when this animation
				// finishes.
				SetTrackBarValue(index, _trackBar);
			}
		}

		/// <summary>
		/// The Completed handler calls PerformOperation about 500 ms later on the dispatcher, so
		/// callbacks run after SetButtonIndex and the Execute* methods have already returned. Every
		/// call shown here uses the default true.
		/// </summary>
		private void SetTrackBarValue(double index, DevExpress.Xpf.Editors.TrackBarEdit _trackBar, bool callPerformOperation = true)
		{
			DoubleAnimation anim = new DoubleAnimation
			{
				To = index,
				Duration = new Duration(new TimeSpan(0, 0, 0, 0, 500)),
				FillBehavior = FillBehavior.HoldEnd
			};
			Storyboard storyboard = new Storyboard();
			Storyboard.SetTarget(anim, _trackBar);
			Storyboard.SetTargetProperty(anim, new PropertyPath("(EditStrategyBase.EditValueChangingBehavior)"));
			storyboard.Completed += delegate (object sender, EventArgs e)
			{
				if (callPerformOperation)
					PerformOperation();
			};
			storyboard.Children.Add(anim);
			storyboard.Begin();
		}

		/// <summary>
		/// Maps the mode being saved to what was done to the record; other states give None.
		/// </summary>
		public CRUDString getCRUDString()
		{
			switch (CurrFormState)
			{
				case FormStates.AddingNew:
					return CRUDString.Inserted;
				case FormStates.UpdatingPrevious:
					return CRUDString.Updated;
				case FormStates.Deleting:
					return CRUDString.Deleted;
			}
			return CRUDString.None;
		}

		/// <summary>
		/// After the host saves, returns to idle, then re-enters the same mode. Inserted calls
		/// ExecuteAdd, so AddFunc runs again after the animation. Updated re-enters Edit. Deleted
		/// calls ExecuteDelete, which shows the delete confirmation again.
		/// </summary>
		public void AfterSaveButtonSetting(CRUDString _CRUDString)
		{
			CommitTransaction();
			switch (_CRUDString)
			{
				case CRUDString.Inserted:
					bool r = ExecuteAdd();
					break;

				case CRUDString.Updated:
					bool k = ExecuteEdit();
					break;

				case CRUDString.Deleted:
					bool i = ExecuteDelete();
					break;
			}
		}

		private void PerformOperation()
		{
			// In view-only mode, Save, Export, Import, Settings and Link are refused before any
			// callback runs, and FormStateChanged is not raised.
			if (MySettings.ViewOnly && (CurrButtonState == ButtonType.Save || CurrButtonState == ButtonType.Export || CurrButtonState == ButtonType.Import || CurrButtonState == ButtonType.Settings || CurrButtonState == ButtonType.Link))
			{
				MessageBox.Show("Application is in view only mode. Cannot perform the operation");
				return;
			}
			switch (CurrButtonState)
			{
				case ButtonType.Add:
					if (AddFunc != null)
						AddFunc();
					else
						MessageBox.Show("Add - Function Missing");
					break;
				case ButtonType.Edit:
					if (EditFunc != null)
					{
						Boolean status = EditFunc();
					}
					else
						MessageBox.Show("Edit - Function Missing");
					break;
				case ButtonType.Delete:
					if (DeleteFunc != null)
						DeleteFunc();
					else
						MessageBox.Show("Delete - Function Missing");
					break;
				case ButtonType.Save:
					if (SaveFunc != null)
					{
						Boolean status = SaveFunc();
					}
					else
						MessageBox.Show("Save - Function Missing");
					break;
				// Moving the thumb back to Cancel uses the ButtonType overload, which does not
				// call PerformOperation again. The callback sees the form as idle.
				case ButtonType.Search:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (SearchFunc != null)
					{
						Boolean status = SearchFunc();
					}
					else MessageBox.Show("Search - Function Missing");
					break;
				case ButtonType.Excel:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (ExcelFunc != null) ExcelFunc();
					else
						MessageBox.Show("Excel - Function Missing");
					break;
				case ButtonType.Export:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (ExportFunc != null)
					{
						Boolean status = ExportFunc();
					}
					else
						MessageBox.Show("Export - Function Missing");
					break;

				case ButtonType.Import:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (ImportFunc != null)
					{
						Boolean status = ImportFunc();
					}
					else
						MessageBox.Show("Import - Function Missing");
					break;
				case ButtonType.Browse:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (BrowseFunc != null)
					{
						Boolean status = BrowseFunc();
					}
					else MessageBox.Show("Master - Function Missing");
					break;
				case ButtonType.Refresh:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (RefreshFunc != null)
					{
						Boolean status = RefreshFunc();
					}
					else MessageBox.Show("Refresh - Function Missing");
					break;
				case ButtonType.Print:
					// Print sets idle first but moves the thumb back only after PrintFunc returns.
					CurrFormState = FormStates.IsIdeal;
					if (PrintFunc != null)
					{
						Boolean status = PrintFunc();
					}
					else
						MessageBox.Show("Print - Function Missing");
					SetTrackBarValue(ButtonType.Cancel);
					break;
				case ButtonType.Mail:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (MailFunc != null)
					{
						Boolean status = MailFunc();
					}
					else
						MessageBox.Show("Mail - Function Missing");
					break;
				case ButtonType.Info:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (InfoFunc != null)
					{
						Boolean status = InfoFunc();
					}
					else
						MessageBox.Show("Info - Function Missing");
					break;
				case ButtonType.Cancel:
					// A null CancelFunc is not reported, and the form becomes idle either way.
					if (CancelFunc != null)
					{
						Boolean status = CancelFunc();
					}
					CurrFormState = FormStates.IsIdeal;
					break;
				case ButtonType.ScheduleJob:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (ScheduledJobFunc != null) ScheduledJobFunc();
					else MessageBox.Show("Schedule Job - Function Missing");
					break;
				case ButtonType.Settings:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (SettingsFunc != null)
					{
						Boolean status = SettingsFunc();
					}
					else
						MessageBox.Show("Settings - Function Missing");
					break;

				case ButtonType.Link:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (LinkFunc != null)
					{
						Boolean status = LinkFunc();
					}
					else MessageBox.Show("Link - Function Missing");
					break;

				case ButtonType.SampleFile:
					SetTrackBarValue(ButtonType.Cancel);
					CurrFormState = FormStates.IsIdeal;
					if (SampleFileFunc != null) SampleFileFunc();
					else MessageBox.Show("Sample File - Function Missing");
					break;

			}
			// Raised after every handled button, including when the callback was missing.
			if (FormStateChanged != null)
			{
				FormStateChanged(this, new FormStateChangedArgs(this));
			}
		}
		#endregion Private Methods

		/// <summary>
		/// Each button's DataContext is its ButtonSettings. Clicks go straight to SetButtonIndex,
		/// skipping the Execute* state and Allow* checks, so only the button's own enabled flag
		/// decides.
		/// </summary>
		public void trackBarButtonClick(object sender, RoutedEventArgs e)
		{
			ButtonSettings temp = (ButtonSettings)((Button)sender).DataContext;
			SetButtonIndex(temp);
		}

		private void Button_MouseLeave(object sender, MouseEventArgs e)
		{
			// Restores the normal glyph of a disabled button when the pointer leaves, undoing the
			// swap made in Button_MouseEnter.
			ButtonSettings temp = (ButtonSettings)((Button)sender).DataContext;
			if (!temp.IsEnabled)
				temp.GetImageSource();
		}

		private void Button_MouseEnter(object sender, MouseEventArgs e)
		{
			ButtonSettings temp = (ButtonSettings)((Button)sender).DataContext;
			// Disabled buttons show a fixed image while the pointer is over them.
			if (!temp.IsEnabled)
				temp.Gylph = MySettings.GetImageSource(@"Images/DlvIcons/DlvMenu/xaddsingle.png");
		}

		private void Operations_IsEnabledChanged(object sender, DependencyPropertyChangedEventArgs e)
		{
			// The control is dimmed to 0.6 opacity while disabled.
			if ((bool)e.NewValue)
			{
				this.Opacity = 1;
			}
			else
			{
				this.Opacity = .6;
			}
		}

		private void Operations_Loaded(object sender, RoutedEventArgs e)
		{
			// Lets the host react to the initial state; Loaded can fire again if the control is
			// re-added to the visual tree.
			if (FormStateChanged != null)
			{
				FormStateChanged(this, new FormStateChangedArgs(this));
			}
		}

		private void ButtonSource_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			// Only Add and Remove resize the track bar and panel.
			if (e.Action == NotifyCollectionChangedAction.Add || e.Action == NotifyCollectionChangedAction.Remove)
			{
				AddButtonsIndex();
			}
		}

		private void Operations_KeyDown(object sender, KeyEventArgs e)
		{
			// Space or Enter triggers Save while adding or updating, or from idle in OnlySave
			// style. The two conditions exclude each other, so Save runs at most once per key
			// press.
			if (e.Key == Key.Space || e.Key == Key.Return)
			{
				if (CurrFormState == FormStates.AddingNew || CurrFormState == FormStates.UpdatingPrevious)
				{
					ExecuteSave();
				}
				if (CurrCRUDStyle == CRUDStyle.OnlySave && CurrFormState == FormStates.IsIdeal)
				{
					ExecuteSave();
				}
			}
		}

		private void PART_Thumb_Loaded(object sender, RoutedEventArgs e)
		{
			// Stores the template thumb so that IsDragging can check it.
			PART_Thumb = sender as Thumb;
		}

		private void firstDigit_EditValueChanging(object sender, EditValueChangingEventArgs e)
		{
			// Cancels value changes while the user drags the thumb, so only button-driven
			// animations move the track bar.
			if (IsDragging)
			{
				e.Handled = true;
				e.IsCancel = true;
			}
		}
	}
}
