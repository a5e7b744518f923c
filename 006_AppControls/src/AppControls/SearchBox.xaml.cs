/*
 * A modal DevExpress window that builds grid columns from parallel, separator-joined strings and
 * reports the row a user picks. A caller fills the header, field-name, visibility, width,
 * data-type and summary strings through the Set methods, then calls Open, which passes them to
 * Generate to create the columns once. Generate splits every string with the same separator and
 * reads entry _m of each list for column _m, so the lists must line up by position. Row selection
 * arrives by double-click or the Return key, is passed to GridDoubleClickHandler as a row handle,
 * and hides the window if it is visible.
 */
namespace AppControls
{
    using DevExpress.Utils;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Input;

    public partial class SearchBox: DXWindow, IDisposable
    {
        /// <summary>
        /// The argument handlers receive is a grid row handle (FocusedRowHandle or
        /// HitInfo.RowHandle), not a position in the data source.
        /// </summary>
        public delegate void GridRowSelected(int SelectedRecordNo);

        #region Events
        public event GridRowSelected GridDoubleClickHandler;
        /// <summary>
        /// Return fires the handler only when the focused handle is valid. Unlike the double-click
        /// path, the window is hidden here even when no handler is attached.
        /// </summary>
        private void GridView_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                if (GridControl.IsValidRowHandle(GridView.FocusedRowHandle))
                {
                    if (GridDoubleClickHandler != null)
                        GridDoubleClickHandler(GridView.FocusedRowHandle);
                    if (this.Visibility == Visibility.Visible)
                        this.Hide();
                }
        }
        #endregion Events        

        #region Methods
        public void FormHeight(double _Height) { this.Height = _Height; }
        public void FormWidth(double _Width) { this.Width = _Width; }
        public void SetReportCode(string _ReportCode)
        { GridView.ReportCode = _ReportCode; }
        #endregion Methods
        private String vFieldHeader;
        public String FieldHeader
        {
            get { return vFieldHeader; }
            set { vFieldHeader = value; }
        }
        private string vFieldName;
        public string FieldName
        {
            get { return vFieldName; }
            set { vFieldName = value; }
        }
        /// <summary>
        /// Kept public and overwritten by each Open call; when false, Open hosts the grid in this
        /// window and shows it modally.
        /// </summary>
        public bool vShowBrowseWindow = true;
        private string vColumnVisible;
        public string ColumnVisible
        {
            get { return vColumnVisible; }
            set { vColumnVisible = value; }
        }
        private string vColumnWidth;
        public string ColumnWidth
        {
            get { return vColumnWidth; }
            set { vColumnWidth = value; }
        }
        private string vDataType;
        public string DataType
        {
            get { return vDataType; }
            set { vDataType = value; }
        }
        private string vColumnSummary;
        public string ColumnSummary
        {
            get { return vColumnSummary; }
            set { vColumnSummary = value; }
        }
        private string vTitle;
        public string SearchTitle
        {
            get { return vTitle; }
            set { vTitle = value; }
        }
        public GridControl GridControl = null;
        /// <summary>
        /// Nullable, but Generate reads it through .Value for hidden columns, so it must be
        /// non-null when Generate runs; Dispose sets it to null.
        /// </summary>
        public bool? showColumn = true;
        /// <summary>
        /// When true, Generate gives each column a Name built from the grid's name, the field name
        /// and the column index.
        /// </summary>
        public bool? setName = false;
        private EvraNex vgridView;
        public EvraNex GridView
        {
            get { return vgridView; }
            set { vgridView = value; }
        }
        private bool vKeepPosition;
        public bool KeepPosition
        {
            get { return vKeepPosition; }
            set { vKeepPosition = value; }
        }
        private static Dictionary<string, int> vDataTypeIndex;
        /// <summary>
        /// Built lazily on first use and then shared by every instance. Each looked-up string maps
        /// to its position in pKeys, and that position is the case number in Generate's switch, so
        /// reordering pKeys changes which formatting each data type gets. Dictionary.Add throws if
        /// two keys yield the same string.
        /// </summary>
        private static Dictionary<string, int> DataTypeIndex
        {
            get
            {
                if (vDataTypeIndex == null)
                {
                    // Positions 0 to 12 get numeric formatting, 13 to 19 get date, check or regex
                    // handling, and position 20 (the last key) gets a cell template.
                    int[] pKeys = { 14119, 14124, 14129, 14134, 14139, 14144, 14149, 14154, 14159, 14164, 14169,
                        14174, 14179, 14184, 14187, 14190, 14195, 14198, 14203, 14210, 9000 };
                    Dictionary<string, int> pIndex = new Dictionary<string, int>(pKeys.Length);
                    for (var _k = 0; _k <= pKeys.Length - 1; _k++)
                        pIndex.Add(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(pKeys[_k]), _k);
                    vDataTypeIndex = pIndex;
                }
                return vDataTypeIndex;
            }
        }
        /// <summary>
        /// The grid and its view are created here, not in XAML, so GridControl and GridView are
        /// usable before Open. Both event handlers are attached here and removed in Dispose.
        /// </summary>
        public SearchBox()
        {           
            GridControl = new GridControl();
            GridView = new EvraNex();
            GridControl.View = GridView;
            // A minimum header panel height of 40 for the grid view.
            GridView.HeaderPanelMinHeight = 40;
            GridView.RowDoubleClick += new RowDoubleClickEventHandler(grdView_RowDoubleClick);
            this.GridView.KeyUp += new System.Windows.Input.KeyEventHandler(GridView_KeyUp);
        }
        private void grdView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Negative row handles are ignored, and the window stays visible when nobody is
            // subscribed.
            if (GridDoubleClickHandler != null && e.HitInfo.RowHandle >= 0)
            {
                GridDoubleClickHandler(e.HitInfo.RowHandle);
                if (this.Visibility == Visibility.Visible)
                    this.Hide();
            }
        }
        /// <summary>
        /// Each Set method joins its arguments with the separator that Generate later splits on.
        /// For example, SetFieldName("Code", "Name") yields a two-entry list, so Generate creates
        /// two columns. An argument that itself contains the separator would shift every later
        /// position.
        /// </summary>
        public void SetFieldHeader(params String[] vFieldHeader)
        {            
            this.FieldHeader = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vFieldHeader);
        }
        public void SetFieldName(params string[] vFieldName)
        {
            this.FieldName = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vFieldName);
        }
        public void SetColumnVisible(params string[] vColumnVisible)
        {
            this.ColumnVisible = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vColumnVisible);
        }
        public void SetColumnWidth(params string[] vColumnWidth)
        {
            this.ColumnWidth = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vColumnWidth);
        }
        public void SetDataType(params string[] vDataType)
        {
            this.DataType = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vDataType);
        }
        public void SetColumnSummary(params string[] vColumnSummary)
        {
            this.ColumnSummary = String.Join(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956), vColumnSummary);
        }
        public void SetTitle(string vTitle)
        {
            this.SearchTitle = vTitle;
        }
        public void ShowColumnChooser(bool show)
        {
            this.showColumn = show;
        }
        /// <summary>
        /// Generate runs before the content is reset, so on a grid that already has columns nothing
        /// new is built. With ShowBrowseWindow true, the content is left null and no dialog is
        /// shown; the caller reaches the built grid through the GridControl field.
        /// </summary>
        public void Open(bool ShowBrowseWindow = true)
        {
            vShowBrowseWindow = ShowBrowseWindow;
            Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, GridControl);
            this.Content = null;
            if (!vShowBrowseWindow)
            {
                this.Content = GridControl;
                this.HorizontalAlignment = System.Windows.HorizontalAlignment.Left; this.VerticalAlignment = System.Windows.VerticalAlignment.Top;
                this.Left = 20; this.Top = 40; 
                // ShowDialog blocks until the window is closed or hidden; its result is not used.
                var dlgResult = ShowDialog();
            }
        }
        /// <summary>
        /// Removes three looked-up substrings from a generated column name before it is assigned.
        /// </summary>
        private string SafeName(string s)
        {
            return s.Replace(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1837), "")
                .Replace(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14108), "")
                .Replace(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(8666), "");
        }
        /// <summary>
        /// Columns are built only when vGridControl has none. Later calls, including later Open
        /// calls with changed strings, leave the existing columns and summaries untouched.
        /// vFieldName fixes the column count, and every other list that is read must have at least
        /// that many entries, or GetValue throws IndexOutOfRangeException. vAllowMoving,
        /// ColumnSummary and, when BandedView is false, BandHeader and BandPos may be short or
        /// empty.
        /// </summary>
        public void Generate(string vFieldHeader, string vFieldName, string vColumnVisible,
            string vColumnWidth, string vDataType, string ColumnSummary, GridControl vGridControl, string vAllowMoving = "", bool BandedView = false,
            string BandHeader = "",string BandPos="")
        {
            if (!string.IsNullOrWhiteSpace(this.SearchTitle))
                this.Title = this.SearchTitle;
            // StringSplitOptions.None keeps empty entries, so an empty slot still keeps later
            // columns aligned by position. BandPosition holds the position key of the band
            // currently being filled.
            string[] gKeys = vFieldName.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                StringSplitOptions.None); String BandPosition = "";
            if (vGridControl.Columns.Count <= 0)
            {
                // Only used when BandedView is true. It collects columns until the position key
                // changes.
                GridControlBand band = new GridControlBand();
                for (var _m = 0; _m <= gKeys.Length - 1; _m++)
                {
                    GridColumn c = new GridColumn();
                    c.VisibleIndex = _m;
                    c.Header = vFieldHeader.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                        StringSplitOptions.None).GetValue(_m).ToString();
                    c.Width = Convert.ToDouble(vColumnWidth.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                        StringSplitOptions.None).GetValue(_m));
                    // The index suffix keeps names distinct when a field repeats. For example,
                    // field Amt at index 2 ends in Amt2.
                    if (setName.GetValueOrDefault() == true) c.Name =
                        SafeName(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14111) + vGridControl.Name +
                                           vFieldName.Split(new string[]
                                                   { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                               StringSplitOptions.None).GetValue(_m).ToString() + _m);
                    c.FieldName = vFieldName.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) }, StringSplitOptions.None).GetValue(_m).ToString();
                    // Every column starts with a text editor. The switch below can replace it, as
                    // the check-box cases do, or adjust it.
                    c.EditSettings = new TextEditSettings();
                    // A moving flag is read only when the separator occurs past the first
                    // character. A single value with no separator gives IndexOf -1, so AllowMoving
                    // keeps its default.
                    if (!string.IsNullOrWhiteSpace(vAllowMoving) &&
                        vAllowMoving.IndexOf(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956)) > 0)

                        c.AllowMoving = vAllowMoving.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) }, StringSplitOptions.None).GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14116) ? DefaultBoolean.True : DefaultBoolean.False;
                    string pDataType = vDataType.Split(new string[]
                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                        StringSplitOptions.None).GetValue(_m).ToString();
                    int pKind;
                    // An unknown data type becomes -1, which matches no case, so the column keeps
                    // plain text settings.
                    if (!DataTypeIndex.TryGetValue(pDataType, out pKind))
                        pKind = -1;
                    switch (pKind)
                    {
                        case 0:
                        case 1:
                        case 2:
                        case 3:
                        case 4:
                        case 5:
                        case 6:
                        case 7:
                        case 8:
                        case 9:
                        case 10:
                        case 11:
                        case 12:
                        {
                            // The culture is created on each pass for cases 0 to 12. It is applied
                            // only to masked numeric columns, with its group sizes changed below.
                            System.Globalization.CultureInfo n = new System.Globalization.CultureInfo(A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14215));
                            // Four of the thirteen types, at positions 1, 8, 9 and 10, match none
                            // of the comparisons below and fall to the final else mask. Positions
                            // 0 and 3 share one mask, as do positions 2 and 6.
                            String pMask = String.Empty;
                            if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14134))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14226);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14139))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14231);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14144))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14236);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14149))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14241);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14119))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14226);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14129))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14241);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14154))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14246);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14174))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14251);
                            else if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14179))
                                pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14256);
                            else pMask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14293);
                            c.AutoFilterCondition = DevExpress.Xpf.Grid.AutoFilterCondition.Like;
                            // Only the data type at position 9 skips the numeric mask and is
                            // centred instead; its pMask is then unused.
                            if (vDataType.Split(new string[]
                                        { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                    StringSplitOptions.None)
                                .GetValue(_m).ToString() != A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            14164))
                            {
                                // The first group holds three digits and the rest two each, so
                                // 12345678 shows as 1,23,45,678 with the culture's group
                                // separator.
                                n.NumberFormat.NumberGroupSizes = new int[] { 3, 2, 2, 2, 2, 2 };
                                ((TextEditSettings)c.EditSettings).MaskCulture = n;
                                ((TextEditSettings)c.EditSettings).Mask = pMask;
                                ((TextEditSettings)c.EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                                ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                                // A Sum item is added only for columns whose summary entry matches
                                // the looked-up flag. The same item goes into both the total and
                                // the group summaries, formatted with the column's mask.
                                if (!string.IsNullOrWhiteSpace(ColumnSummary) && ColumnSummary.Split(new string[]
                                            { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                                        StringSplitOptions.None)
                                    .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                                14116))
                                {
                                    GridSummaryItem item = new GridSummaryItem();
                                    item.FieldName = c.FieldName; //Make sure you give same field name here
                                    item.ShowInColumn = c.FieldName; //Make sure you give same field name here
                                    item.SummaryType = DevExpress.Data.SummaryItemType.Sum;
                                    item.DisplayFormat = pMask;
                                    vGridControl.TotalSummary.Add(item);
                                    vGridControl.GroupSummary.Add(item);
                                }
                            }
                            else c.EditSettings.HorizontalContentAlignment = EditSettingsHorizontalAlignment.Center;
                            break;
                        }
                        // A date-style display format. NullValue makes DateTime.MinValue count as
                        // null, so that value shows as empty text.
                        case 13:
                        c.EditSettings.DisplayFormat = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                            2166);
                        ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                        c.EditSettings.NullValue = DateTime.MinValue;
                        c.EditSettings.NullText = "";
                        break;
                        // A check box that stays editable; the next case differs only in not
                        // setting AllowEditing.
                        case 14:
                        {
                            CheckEditSettings chkSetting = new CheckEditSettings();
                            c.EditSettings = chkSetting;
                            c.AllowEditing = DefaultBoolean.True;
                            c.FilterPopupMode = FilterPopupMode.CheckedList;
                            break;
                        }
                        case 15:
                        {
                            CheckEditSettings chkSetting = new CheckEditSettings();
                            c.EditSettings = chkSetting;

                            c.FilterPopupMode = FilterPopupMode.CheckedList;
                            break;
                        }
                        // The text editor keeps a regular-expression mask that also drives
                        // display, and the cell stays editable.
                        case 16:
                            ((TextEditSettings)c.EditSettings).Mask = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14298);
                            ((TextEditSettings)c.EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                            c.AllowEditing = DefaultBoolean.True;
                            break;
                        // The same display format as case 13, but without treating
                        // DateTime.MinValue as null.
                        case 17:
                            c.EditSettings.DisplayFormat = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                                2166);
                            ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                            c.EditSettings.NullText = "";
                            break;
                        case 18:
                            c.EditSettings.DisplayFormat = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                                14331);
                            ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                            c.EditSettings.NullText = "";
                            break;
                        case 19:
                            c.EditSettings.DisplayFormat = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                                14376);
                            ((TextEditSettings)c.EditSettings).MaskUseAsDisplayFormat = true;
                            c.EditSettings.NullText = "";
                            break;
                        case 20:
                            // The cast with 'as' leaves CellTemplate null if the resource is
                            // missing or is not a DataTemplate.
                            c.CellTemplate = System.Windows.Application.Current.Resources[
                                    A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14425)] as
                                System.Windows.DataTemplate;
                            c.EditSettings.NullText = "";
                            break;
                    }

                    // Applied after the switch, so every column, whatever its type, gets the
                    // checked-list filter popup.
                    c.FilterPopupMode = DevExpress.Xpf.Grid.FilterPopupMode.CheckedList;
                    c.HeaderToolTip = A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(14462);
                    if (vColumnVisible.Split(new string[]
                                { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) },
                            StringSplitOptions.None)
                        .GetValue(_m).ToString() == A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(
                    14509))
                    {
                        // A hidden column can still be offered in the column chooser, depending on
                        // ShowColumnChooser. The caller must have set showColumn, since .Value
                        // throws on null.
                        c.Visible = false; c.Visible = false; c.ShowInColumnChooser = showColumn.Value;
                    }
                    // Consecutive columns with the same BandPos entry share one band. For entries
                    // 1, 1, 2: column 0 opens a band with position 1, column 1 joins it, and
                    // column 2 adds that band to the grid and starts band 2, which is added after
                    // the loop. A band's header comes from the BandHeader entry of its first
                    // column.
                    if (BandedView)
                    {
                       
                        if (BandPos.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) }, StringSplitOptions.None).GetValue(_m).ToString() != BandPosition)
                        {
                            // The first band is not added here, because it has no columns yet when
                            // BandPosition is still empty.
                            if (!string.IsNullOrWhiteSpace(BandPosition))
                            {
                                vGridControl.Bands.Add(band);
                                band = new GridControlBand();
                            }
                            band.HorizontalHeaderContentAlignment = System.Windows.HorizontalAlignment.Center;
                            band.Header = BandHeader.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) }, StringSplitOptions.None).GetValue(_m).ToString();
                            BandPosition = BandPos.Split(new string[] { A.c93c9090fce146c51ea49e0e5f6e5008f.ccd1c3805b5781de7957985d36787f8bd(1956) }, StringSplitOptions.None).GetValue(_m).ToString();
                             
                            }
                        // In banded mode, columns go only into bands, never into
                        // vGridControl.Columns directly.
                        band.Columns.Add(c);
                    }
else
                        vGridControl.Columns.Add(c);
                }
                // Adds the last open band. If every BandPos entry is empty, BandPosition never
                // changes, so that band and its columns never reach the grid.
                if (BandedView)
                {
                    if (!string.IsNullOrWhiteSpace(BandPosition))
                    {
                        vGridControl.Bands.Add(band);
                    }
                    
                }
            }
        }
        /// <summary>
        /// Detaches handlers and drops references, but does not close the window. Any later Open,
        /// Generate or ShowColumnChooser call that reads these members fails with
        /// NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            vFieldHeader = null; vFieldName = null; vDataType = null; vColumnWidth = null;
            showColumn = null;
            vColumnVisible = null;vColumnSummary = null;vTitle = null;
            // A new delegate over the same method and target compares equal, so these lines remove
            // the handlers attached in the constructor.
            GridView.RowDoubleClick -= new RowDoubleClickEventHandler(grdView_RowDoubleClick);
            GridView.KeyUp -= new System.Windows.Input.KeyEventHandler(GridView_KeyUp);
            GridDoubleClickHandler = null;
            // Clearing the columns and the ItemsSource before dropping the references releases the
            // bound data and the built columns.
            GridControl.Columns.Clear(); GridControl.ItemsSource = null;
            GridControl = null;
            GridView = null;
        }
    }
}
