/*
 * Shows a fixed-size modal window holding a DevExpress grid of narration records and reports which
 * row the user picked. Open builds the columns through Generate, puts the grid in the window,
 * focuses the second column and blocks in ShowDialog. The caller sets ItemsSource and subscribes
 * to GridDoubleClickHandler before calling Open. A pick comes either from double-clicking a row or
 * from pressing Enter on the focused row. Both paths hide the window and pass the row's grid
 * handle to the subscribers, who map it back to their own list.
 */
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;

namespace AppControls
{
    /// <summary>
    /// Open child DB Table DataGrid
    /// </summary>
    public class NarrationMaster : DevExpress.Xpf.Core.DXWindow
    {
        /// <summary>
        /// Receives the grid row handle of the chosen row rather than a record or key.
        /// </summary>
        public delegate void GridRowSelected(int SelectedRecordNo);
        public event GridRowSelected GridDoubleClickHandler;

        /// <summary>
        /// Created in the constructor; its columns are added later by Generate.
        /// </summary>
        public GridControl GridControl = null;

        /// <summary>
        /// Attached as the grid's view in the constructor, which also wires its double-click and
        /// key events exactly once per instance.
        /// </summary>
        public EvraNex GridView
        {
            get;
            set;
        }

        /// <summary>
        /// The getter casts the grid's source back to List&lt;getNarrationmaster&gt;, so reading it
        /// expects that type to have been assigned through the setter.
        /// </summary>
        public System.Collections.IEnumerable ItemsSource
        {
            get
            {
                return (List<getNarrationmaster>)GridControl.ItemsSource;
            }
            set { GridControl.ItemsSource = value; }
        }

        /// <summary>
        /// Builds the grid and its view and fixes the window: title, grid height of 550, no
        /// resizing, centred on screen.
        /// </summary>
        public NarrationMaster()
        {
            Title = "Narration";

            GridControl = new GridControl();
            GridView = new EvraNex();
            GridControl.View = GridView;
            this.GridControl.Height = 550;

            ResizeMode = ResizeMode.NoResize;
            WindowStyle = System.Windows.WindowStyle.ThreeDBorderWindow;
            WindowStartupLocation = WindowStartupLocation.CenterScreen;
            HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            VerticalAlignment = System.Windows.VerticalAlignment.Top;
            FlowDirection = FlowDirection.LeftToRight;

            this.GridView.RowDoubleClick += grdView_RowDoubleClick;
            this.GridView.PreviewKeyPressed += GridView_PreviewKeyPressed;
        }

        private void GridView_PreviewKeyPressed(Object sender, PreviewKeyPressedArgs e)
        {
            // Acts only on Enter with a non-negative focused handle, so an empty grid or a
            // non-data row does nothing. This path hides the window before raising the event,
            // whereas the double-click path raises it first.
            if (e.KeyEventArgs.Key == Key.Return && GridView != null && GridView.FocusedRowHandle >= 0)
            {
                this.Hide();

                if (GridDoubleClickHandler != null)
                    GridDoubleClickHandler(GridView.FocusedRowHandle);
            }
        }

        /// <summary>
        /// To open popup window
        /// </summary>
        public void Open()
        {
            // Generate adds columns only while the grid has none, so calling Open again on the
            // same instance does not duplicate them.
            Generate();
            this.Content = null;

            this.Content = GridControl;


            bool blRtn = GridControl.Focus();
            // Index 1 is the second column Generate builds, field U_SURNAME with header Surname.
            // It exists because the shown field list yields seven columns.
            GridControl.CurrentColumn = ((System.Collections.ObjectModel.Collection<DevExpress.Xpf.Grid.GridColumn>)GridControl.Columns)[1];

            ((DevExpress.Xpf.Grid.DataViewBase)GridView).ShowEditor();
            // Owning the window to the application's main window keeps the dialog tied to it.
            // ShowDialog blocks the caller until the window is hidden or closed.
            this.Owner = Application.Current.MainWindow;
            this.ShowDialog();
        }

        /// <summary>
        /// Closes the Window for Key Object Name: Close
        /// </summary>
        private void NarrationMaster_Closed(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Row double clicked
        /// </summary>
        private void grdView_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            // Negative handles, which DevExpress uses for rows that are not data rows, are
            // ignored. Hide rather than Close leaves the instance reusable by a later Open.
            if (GridDoubleClickHandler != null && e.HitInfo.RowHandle >= 0)
            {
                GridDoubleClickHandler(e.HitInfo.RowHandle);

                this.Hide();

            }
        }


        /// <summary>
        /// Raises the row selection for the given row handle
        /// </summary>
        private void grvMaster_FocusedRowHandleChanged(int rowHandle)
        {
            if (GridDoubleClickHandler != null)
                GridDoubleClickHandler(rowHandle);
        }

        /// <summary>
        /// Generates the columns for the grid
        /// </summary>
        public void Generate()
        {
            // The strings are parallel lists split on "~", and entry m of each describes column m.
            // The loop counts the field names (seven), so the header, width and format lists need
            // at least that many entries. For example, m = 6 gives field D_RESDATE, header "Date
            // Left", width 70 and format Date.
            string cHeader = "Name~Surname~ID Number~Staff No~Current Branch~Emp Status~Date Left";
            string cCaption = "Non Calculative Narration~Name~Surname~ID Number~Staff No~Current Branch~Emp Status~Date Left";
            string cFieldname = "N_NAME~U_SURNAME~U_IDNO~U_EMPNO~U_BRANCHCD~U_STATUS~D_RESDATE";
            string cWidth = "180~60~60~60~120~50~70";
            string cFromFormat = "String~String~String~String~String~String~Date";
            string completeString = cFieldname;
            string[] totalCols = completeString.Split(new string[] { "~" }, StringSplitOptions.None);

            // Columns are built only when the grid has none yet.
            if (this.GridControl.Columns.Count <= 0)
            {
                GridColumn textCol;

                for (int m = 0; m <= totalCols.Length - 1; m++)
                {
                    textCol = new GridColumn();
                    textCol.VisibleIndex = m;
                    textCol.Name = cFieldname.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString();
                    textCol.Header = cHeader.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString();
                    textCol.Width = (System.Convert.ToDouble(cWidth.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m)));
                    textCol.FieldName = cFieldname.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString();
                    textCol.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                    textCol.AllowEditing = DevExpress.Utils.DefaultBoolean.False; // not allowing user to modify data
                    textCol.AllowMoving = DevExpress.Utils.DefaultBoolean.False;
                    String cTableSize = cFromFormat.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString();
                    // The format entry picks the editor settings. Formats outside both case lists
                    // keep a plain text editor.
                    switch (cTableSize)
                    {
                        case "Numeric":
                        case "Integer":
                        case "Double":
                        case "Language":
                        case "Currency":
                        case "Float":


                            string mask = "";
                            DevExpress.Xpf.Grid.GridSummaryItem summaryItem;

                            System.Globalization.CultureInfo info;

                            info = new System.Globalization.CultureInfo("en-ZA");
                            mask = String.Empty;


                            // The mask is chosen as follows: Float and Numeric give n2, Currency
                            // gives c2, and Integer, Double and Language fall to n3.
                            if (cFromFormat.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "Float")
                            {
                                mask = "n2"; //n2
                            }
                            else if (cFromFormat.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "Currency")
                            {
                                mask = "c2"; //c2
                            }
                            else if (cFromFormat.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "Float")
                            {
                                mask = "n2"; //n2
                            }
                            else if (cFromFormat.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "Numeric")
                            {
                                mask = "n2"; //n2
                            }
                            else
                            {
                                mask = "n3"; //n3
                            }

                            // Digits are grouped in threes first and then in twos, so 12345678 is
                            // grouped as 1 23 45 678.
                            info.NumberFormat.NumberGroupSizes = new int[] { 3, 2, 2, 2, 2, 2 };
                            ((DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).MaskCulture = info;
                            ((DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).Mask = mask;

                            ((DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            ((DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).MaskUseAsDisplayFormat = true;

                            // This tests the field name, not the format. A Sum summary using the
                            // same mask is added to both the total and group summaries only for a
                            // field named Language.
                            if (cFieldname.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "Language")
                            {
                                summaryItem = new DevExpress.Xpf.Grid.GridSummaryItem();
                                summaryItem.FieldName = textCol.FieldName;
                                summaryItem.ShowInColumn = textCol.FieldName;
                                summaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum;
                                summaryItem.DisplayFormat = mask;
                                this.GridControl.TotalSummary.Add(summaryItem);
                                this.GridControl.GroupSummary.Add(summaryItem);
                            }
                            break;
                        // These four formats share one branch. With the shown format list every
                        // column lands here, since each entry is String or Date. Each column gets
                        // display format dd/MMM/yy and a null value of DateTime.MinValue, which
                        // shows as empty text.
                        case "DateTime":
                        case "Telephone":
                        case "String":
                        case "Date":
                            textCol.EditSettings.DisplayFormat = "dd/MMM/yy";
                            ((DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).MaskUseAsDisplayFormat = true;
                            ((DevExpress.Xpf.Editors.Settings.BaseEditSettings)(DevExpress.Xpf.Editors.Settings.TextEditSettings)textCol.EditSettings).NullValue =
                                (DateTime.MinValue);
                            textCol.EditSettings.NullText = "";
                            break;
                    }


                    // Column filters open as a checked list of distinct values.
                    textCol.FilterPopupMode = DevExpress.Xpf.Grid.FilterPopupMode.CheckedList;
                    textCol.HeaderToolTip = cHeader.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m);

                    // A column whose field is is_Delete is added but hidden. None of the shown
                    // field names match.
                    if (cFieldname.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(m).ToString() == "is_Delete")
                    {
                        textCol.Visible = false;
                        GridColumn hideCol = textCol;
                        hideCol.Visible = false;
                    }
                    this.GridControl.Columns.Add(textCol);

                }
                // Set only when the columns are first built, so the grouping panel stays hidden
                // from then on.
                GridView.ShowGroupPanel = false;
            }
        }

    }
}
