using System.ComponentModel;

namespace AppControls
{
    /// <summary>
    ///   Enumeration for Calling Action Label Buttons The Names of Action Label buttons
    /// </summary>
    public enum ActionButtonType
    {
        /// <summary>
        ///  type Next
        /// </summary>
        Next,
        /// <summary>
        ///  type Last
        /// </summary>
        Last,
        /// <summary>
        /// type Previous
        /// </summary>
        Previous,
        /// <summary>
        /// type First
        /// </summary>
        First,
        /// <summary>
        /// type Navigator
        /// </summary>
        Navigator,
        /// <summary>
        /// type BrowseData
        /// </summary>
        BrowseData,
        /// <summary>
        /// type ExportToExcel
        /// </summary>
        ExportToExcel,
        /// <summary>
        /// type Print
        /// </summary>
        Print,
        /// <summary>
        /// type SendMail
        /// </summary>
        SendMail,
        /// <summary>
        /// type Search
        /// </summary>
        Search,
        /// <summary>
        /// type Refresh
        /// </summary>
        Refresh,
        /// <summary>
        /// type Ok
        /// </summary>
        Ok,
        /// <summary>
        /// type SMS
        /// </summary>
        SMS,
        /// <summary>
        /// type Import
        /// </summary>
        Import,
        /// <summary>
        /// type Export
        /// </summary>
        Export,
    }

    /// <summary>
    ///   Enumeration for Calling gridbutton The Type of Image Showns in Grid View button
    /// </summary>
    public enum ButtonType
    {
        /// <summary>
        /// type None
        /// </summary>
        None,
        /// <summary>
        /// type Add
        /// </summary>
        Add,
        /// <summary>
        /// type Edit
        /// </summary>
        Edit,
        /// <summary>
        /// type Delete
        /// </summary>
        Delete,
        /// <summary>
        /// type Excel
        /// </summary>
        Excel,
        /// <summary>
        /// type Cancel
        /// </summary>
        Cancel,
        /// <summary>
        /// type Mail
        /// </summary>
        Mail,
        /// <summary>
        /// type Browse
        /// </summary>
        Browse,
        /// <summary>
        /// type Next
        /// </summary>
        Next,
        /// <summary>
        /// type Last
        /// </summary>
        Last,
        /// <summary>
        /// type Previous
        /// </summary>
        Previous,
        /// <summary>
        /// type First
        /// </summary>
        First,
        /// <summary>
        /// type Navigator
        /// </summary>
        Navigator,
        /// <summary>
        /// type BrowseData
        /// </summary>
        BrowseData,
        /// <summary>
        /// export to excel
        /// </summary>
        ExportToExcel,
        /// <summary>
        /// type Print
        /// </summary>
        Print,
        /// <summary>
        /// type SendMail
        /// </summary>
        SendMail,
        /// <summary>
        /// type Search
        /// </summary>
        Search,
        /// <summary>
        /// type Refresh
        /// </summary>
        Refresh,
        /// <summary>
        /// type Ok
        /// </summary>
        Ok,
        /// <summary>
        /// type SMS
        /// </summary>
        SMS,
        /// <summary>
        /// type Import
        /// </summary>
        Import,
        /// <summary>
        /// type Export
        /// </summary>
        Export,
        /// <summary>
        /// type save
        /// </summary>
        Save,
        /// <summary>
        /// type Clear Data
        /// </summary>
        ClearData,
        /// <summary>
        /// Type Information
        /// </summary>
        Info,
        /// <summary>
        /// Job Scheduler
        /// </summary>
        [Description("Schedule Job")]
        ScheduleJob,

        /// <summary>
        /// FindRepl and the members after it have no doc comment or Description attribute. Values
        /// run by position from None = 0, so ScheduleJob is 26, FindRepl 27, Chart 28 and Link 33.
        /// ActionButtonType shares many of these names with other numbers: Next is 8 here but 0
        /// there. Casting ActionButtonType.Next therefore gives ButtonType.None, so map between the
        /// two by name.
        /// </summary>
        FindRepl,

        Chart,
        WhatsApp,
        SampleFile,
        Settings,
        Split,

        /// <summary>
        /// Add new members after Link so existing members keep their integer values. Only
        /// ScheduleJob carries a Description, so reading that attribute for any other member finds
        /// none.
        /// </summary>
        Link,
        // buttons the screens name that no action bar here carries (after Link, so the values above stay)
        AddButton, AddNew, AddOption, AddTwo, Addition, AddlEntry, AddnTypeSave, AdvanceOptions, All,
        Allocation, Authorize, Auto, BTN_FILECSV, Back, Basic, Basic_ExcelToGrid, Basic_Export, Begin,
        Blank, BtnImport, BtnInfo, BtnPreview, BtnPrint, BtnPrintFile, BtnProcess, BtnRecalc, BtnSave,
        CANCEL, CANCELIMPORT, CGroup, CRUD_grpOK, CancelButton, Clear, ClearAll, Close, Code, Counter,
        Create, CreateSingleExcelFile, CrudSlave3, Custom, DASHBOARD, DeleteButton, DeleteRec,
        DeleteSelected, DeleteSelectedAll, Design, DetailClick, Duplicate, EXCEL, EXCELEXPORT,
        EditButton, EditTagging, Email, EmailRelease, EnableRefresh, EnableSave, End, ExcelButton,
        ExcelExport, ExcelFile, ExcelSelect, Execute, Exit, ExportAPI, ExportButton, ExportExcel,
        ExportHis, ExportInMDIExcel, Export_Excel, ExporttoExcel, ExtraButton1, FIRST, Fetch, Filter,
        FilterOk, FinacialPostingCTCL, Final, Find, FirstPrintButton, FlexiView, Format, Forward,
        Ftoggle, FundTrans, Generate, GeneratePrint, Go, Grid, Help, IMPORT, INFO, ImportButton,
        ImportXML, InfoButton, InfoItem, Information, Infoview, Insert, InstitutionalBasket, JustExcel,
        LAST, Load, LoadReport, LoadTemplate, LookUp, MTokenChallan, MakeAsCheches, Mark, MasterDetail,
        MemoPad, Modify, NEXT, NSEScripMaster, Naavigation, Name, NarrationBook, Navigate, Navigation,
        New, NoAccess, Notify, NotionalSave, OK, OKButton, OkButton, Okay, Open, Other, Other1, Others,
        PDF, POP, PREVIOUS, PRINT, PreView, PreferenceDefault, PreferenceSettings, Preferences, Preview,
        PrintAll, PrintBtn, PrintButton, PrintByCA, PrintGrid, PrintReport, Proceed, Process, Ptoggle,
        Query, REFRESH, ReLoad, Refersh, RefreshButton, RefreshData, Regenerate, ReleaseAll, Report,
        ReportEntry, Reset, Retention, Retrieve, Returns, Reverse, SAVE, SRowBack, SRowForward,
        STARTIMPORT, SaveButton, SaveChanges, SaveDos, SaveRecord, SaveType, SaveandCancel, Saved,
        Screen, ScreenEMail, SearchButton, Select, SelectAll, SelectedData, Send, SendSMSButton, SendSms,
        SlipMail, Slipdetails, Sms, SortFilter, StraightThrough, Submenu, Submit, Table, Undo, Update,
        UpdateStatus, Upload, UploadFile, Validate, View, VoucherClear, WorkDataGrid, XL, Zoom,
        ZoomClick, btnBHCTSSearch, btnDelete, btnEdit, btnExcel, btnPrint, btnRefresh, delete, filter,
        print, save, sms

    }

    /// <summary>
    ///   Enumeration for Calling Button Style The Display Of Image Shown in Grid View
    /// </summary>
    public enum CRUDStyle { None, Default, OnlyEdit, OnlySave, NoDelete, NoEdit, OnlyEditDelete, OnlySaveAndDelete, Add, Edit, Reset };

    /// <summary>
    ///   Enumeration for Calling Form->Container Type  type of form container
    /// </summary>
    public enum ContainerType { DocumentPanel, DockingPanel };

    /// <summary>
    ///   Enumeration for Calling Export States exported file type
    /// </summary>
    public enum ExportState
    {
        /// <summary>
        /// export to csv
        /// </summary>
        CSV,
        /// <summary>
        /// export to excel
        /// </summary>
        Excel,
        /// <summary>
        /// export to spread sheet
        /// </summary>
        SpreedSheet,
        /// <summary>
        /// export preview
        /// </summary>
        Preview,
        /// <summary>
        /// export to pdf
        /// </summary>
        Pdf,
        /// <summary>
        /// email the pdf
        /// </summary>
        EmailPdf,
    }

    /// <summary>
    ///   Enumeration for Calling Form States form state
    /// </summary>
    public enum FormStates
    {
        /// <summary>
        /// is ideal
        /// </summary>
        IsIdeal,
        /// <summary>
        /// adding new
        /// </summary>
        AddingNew,
        /// <summary>
        /// updating previous
        /// </summary>
        UpdatingPrevious,
        /// <summary>
        /// deleting
        /// </summary>
        Deleting,
        /// <summary>
        /// exporting
        /// </summary>
        Exporting,
        /// <summary>
        /// searching
        /// </summary>
        Searching,
        /// <summary>
        /// mailing
        /// </summary>
        Mailing,
        /// <summary>
        /// printing
        /// </summary>
        Printing,
        /// <summary>
        /// refreshing
        /// </summary>
        Refreshing,
        /// <summary>
        /// excelling
        /// </summary>
        Excelling,
        /// <summary>
        /// browsing
        /// </summary>
        Browsing,
        /// <summary>
        /// importing
        /// </summary>
        Importing,
        /// <summary>
        /// clearing
        /// </summary>
        Clearing,
        /// <summary>
        /// infoing
        /// </summary>
        Infoing,
        /// <summary>
        /// validation started
        /// </summary>
        ValidationStarted,
        /// <summary>
        /// validation failed
        /// </summary>
        ValidationFailed,
        /// <summary>
        /// validation successful
        /// </summary>
        ValidationSuccessful,
        /// <summary>
        /// show info
        /// </summary>
        ShowingInfo,
        /// <summary>
        /// schedule job
        /// </summary>
        ScheduledJobbing,
        /// <summary>
        /// execute settings
        /// </summary>
        ExecuteSettings,
        /// <summary>
        /// execute link
        /// </summary>
        ExecuteLink,
        /// <summary>
        /// cancel pressed (BaseControl_FormStateChanged tests for it)
        /// </summary>
        CancelPressed,
        // states the screens set themselves (this control never sets them)
        APPEND, Added, Created, Deleted, Display, Edited, Inserted, Navigate, Open, Refreshed, Saved,
        Updated, View,
        // the screens' names for the states above
        ADD = AddingNew, Add = AddingNew, Adding = AddingNew, Blank = IsIdeal, DELETE = Deleting,
        Delete = Deleting, EDIT = UpdatingPrevious, Edit = UpdatingPrevious, Editing = UpdatingPrevious,
        FORMDELETE = Deleting, FORMINSERT = AddingNew, FORMUPDATE = UpdatingPrevious, Idle = IsIdeal,
        Insert = AddingNew, New = AddingNew, Non = IsIdeal, None = IsIdeal, Ready = IsIdeal,
        Search = Searching, Undefined = IsIdeal
    }

    /// <summary>
    ///   Enumeration for Calling Massage Box Button The Buttons Used in Message Box
    /// </summary>
    public enum MsgBoxBtnType
    {
        /// <summary>
        /// Ok
        /// </summary>
        Ok,
        /// <summary>
        /// Ok
        /// </summary>
        OkOpen,
        /// <summary>
        /// OK,Cancel
        /// </summary>
        OkCancel,
        /// <summary>
        /// Yes,No
        /// </summary>
        YesNo,
        /// <summary>
        /// Yes,No,Cancel
        /// </summary>
        YesNoCancel,
        // button sets the screens name that the message window does not lay out
        Btn, Btn4, BtnOpenFile, ButtonOkOpenFolder, DirectoryExport, ExportOpenCancel, ICONE,
        InformationWithCancelYesNo, No, NoYes, OkNotUse, OkOpenFile, OkOpenFolder, Open, OpenFile,
        OpenFolder, QNO, Ques_YesNo, Save, SaveCancel, SaveCanclDel, SaveClose, SaveForm, SaveSetting,
        ShowYesNo, TabEmail, Yes, YesNoAll, YesNoCancelSave, YesNoChoice, _OKOption, _YesNoOption, don,
        // the screens' spellings of the button sets above
        BtnOK = Ok, BtnOk = Ok, BtnYesNo = YesNo, BtnYesNoCancel = YesNoCancel, ButtonOk = Ok,
        ButtonYesNo = YesNo, Button_Ok = Ok, ButtonsOkCancel = OkCancel, MSGOK = Ok, MSGYESNO = YesNo,
        OK = Ok, OKCANCEL = OkCancel, OKCancel = OkCancel, OKOnly = Ok, OKOpen = OkOpen,
        OK_CANCEL = OkCancel, OKandOpen = OkOpen, OkOnly = Ok, OpenOk = OkOpen, YESNO = YesNo,
        Yes_No = YesNo, btnOK = Ok, btnOk = Ok, btnOkCancel = OkCancel, btnOkOnly = Ok, btnYesNo = YesNo,
        yesno = YesNo, yesnocancel = YesNoCancel
    }

    /// <summary>
    ///   Enumeration for Calling Massage Box Image The Images Used in Message Box
    /// </summary>
    public enum MessageBoxImage
    {
        /// <summary>
        /// The Image shown In the message Box called with Warning
        /// </summary>
        Warning,
        /// <summary>
        /// The Image shown In the message Box called with Question
        /// </summary>
        Question,
        /// <summary>
        /// The Image shown In the message Box called with Information
        /// </summary>
        Information,
        /// <summary>
        /// The Image shown In the message Box called with Error
        /// </summary>
        Error,
        /// <summary>
        /// The Image shown In the message Box called with None
        /// </summary>
        None,
    }

    /// <summary>
    ///   Enumeration for Calling Mandatory Style The Border Besides the Controls
    /// </summary>
    public enum MandatoryStyle { Style1, Style2 };

    /// <summary>
    ///   Enumeration for Calling Navigation Mode Navigation Style of Controls
    /// </summary>
    public enum NavigationMode { Cycle, Local };

    /// <summary>
    ///   Enumeration for Calling Keyboard Navigation Mode Keyboard Based Navigation Style
    /// </summary>
    public enum KeyboardNavigationMode { Local, Cycle, Once };

    /// <summary>
    /// Enumeration for Calling Logout Type
    /// </summary>
    public enum LogoutType
    {
        /// <summary>
        /// Default Logout type
        /// </summary>
        Default,
        /// <summary>
        /// LogOut with username and password
        /// </summary>
        Hanging
    }

    /// <summary>
    ///   Enumeration for Calling Crud PString CRUD DTable State State In the Table performed
    /// </summary>
    public enum CRUDString { Inserted, Updated, Deleted, None };

    /// <summary>
    ///   Enumeration for Calling Scroll Bar Type
    /// </summary>
    public enum ScrollBarType { None, Football, Fish, Space, ScrollBarTest }


    /// <summary>
    ///   Enumeration for Calling Row State RowState states of row
    /// </summary>
    public enum RowState
    {
        /// <summary>
        /// state to be inserted
        /// </summary>
        I,
        /// <summary>
        /// state to be updated
        /// </summary>
        U,
        /// <summary>
        /// state to be Deleted
        /// </summary>
        D
    }

    /// <summary>
    /// Message Types.
    /// </summary>
    public enum MessageBoxType
    {
        /// <summary>
        /// Yes No
        /// </summary>
        ConfirmationWithYesNo = 0,
        /// <summary>
        /// Yes No Cancel
        /// </summary>
        ConfirmationWithYesNoCancel = 1,
        /// <summary>
        /// Information
        /// </summary>
        Information = 2,
        /// <summary>
        /// Error
        /// </summary>
        Error = 3,

        /// <summary>
        /// Members of this enum and of LdMessageType have explicit values. Reordering them keeps
        /// each value, so code that stores or compares the integers keeps working.
        /// </summary>
        Warning = 4,

    }
    /// <summary>
    /// Inside namespace AppControls, Keys, MessageBoxImage, NavigationMode and
    /// KeyboardNavigationMode resolve to the types in this file before same-named types from using
    /// directives, such as System.Windows.MessageBoxImage. Their values also differ from the
    /// framework types. MessageBoxImage here runs Warning 0 to None 4 by position, so casting
    /// Warning gives the WPF None; convert by name, not by cast.
    /// </summary>
    public enum Keys
    {
        /// <summary>
        /// Keys has only two members. Any other integer cast to Keys is still a legal value, but it
        /// matches no name and ToString gives its digits.
        /// </summary>
        RightCtrl = 119,
        /// <summary>
        /// The explicit values put LeftCtrl (118) below RightCtrl (119) even though it is declared
        /// after it. Ordering by value therefore differs from declaration order.
        /// </summary>
        LeftCtrl = 118
    }
    /// <summary>
    /// Various type of LD message.
    /// </summary>
    public enum LdMessageType
    {
        /// <summary>
        /// IsError
        /// </summary>
        IsError = 0,
        /// <summary>
        /// IsInformation
        /// </summary>
        IsInformation = 1,
        /// <summary>
        /// IsValidationError
        /// </summary>
        IsValidation = 2,
        /// <summary>
        /// IsHelp
        /// </summary>
        IsHelp = 3,
        /// <summary>
        /// IsConfirmation
        /// </summary>
        IsConfirmation = 4,
        /// <summary>
        /// IsAlert
        /// </summary>
        IsAlert = 5,
        /// <summary>
        /// IsServiceError
        /// </summary>
        IsServiceError = 6,

        /// <summary>
        /// IsSaved
        /// </summary>
        IsSaved = 7
    }
}
