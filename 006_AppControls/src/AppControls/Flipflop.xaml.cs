/*
 * Shows a legend of keyboard shortcuts as a grid of text rows, and passes close requests to its
 * host through two events. FillGrid builds the rows in this order: a header, a fixed set of
 * shortcuts, optional grid shortcuts, then the caller's entries. It also stretches the layout when
 * the list grows long. IsOpen shows or hides the control and starts the matching storyboard. Key
 * releases and clicks on the close arrow are not acted on here; they are raised as keyups and
 * CloseEventClickEvent.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for flipflop.xaml
    /// </summary>
    public partial class flipflop : UserControl
    {
        /// <summary>
        /// Raised on a left button press over the close arrow; the control does not hide itself, so
        /// a subscriber has to set IsOpen to false or close it some other way.
        /// </summary>
        public event EventHandler CloseEventClickEvent;
        /// <summary>
        /// Raised on every key release inside flipflops, whatever the key; a plain EventArgs is
        /// sent, so subscribers cannot tell which key it was.
        /// </summary>
        public event EventHandler keyups;

        /// <summary>
        /// Storyboard played when IsOpen is set to false; it is looked up once in the constructor
        /// and stays null in design mode, where that lookup is skipped.
        /// </summary>
        public Storyboard PullLegendUp;

        /// <summary>
        /// Control to view the list of shortcut to be user when a user wants to use shortcut of the application
        /// </summary>
        public flipflop()
        {
            // In the designer nothing is initialized, so named parts, handlers and PullLegendUp
            // stay unset there.
            if (!DesignerProperties.GetIsInDesignMode(this)) // check in designer mode
            {
                InitializeComponent();
                PullLegendUp = (Storyboard)TryFindResource("PullLegendUp");
                arwLgndClose.MouseLeftButtonDown += arwLgndClose_MouseLeftButtonDown;
                flipflops.KeyUp += flipflops_KeyUp;
            }
        }
        /// <summary>
        /// get or set whether the legend is shown, playing the matching transition
        /// </summary>
        public bool IsOpen
        {
            get
            {
                // Only Visible counts as open; Hidden and Collapsed both read as closed.
                if (this.Visibility == Visibility.Visible)
                    return true;
                else
                    return false;
            }
            set
            {
                if (value)
                {
                    // The opening storyboard is looked up on every call, unlike PullLegendUp,
                    // which the constructor caches.
                    Storyboard Transition = (Storyboard)this.TryFindResource("PullLegendDown");
                    Transition.Begin();
                    this.Visibility = Visibility.Visible;
                }
                else
                {
                    PullLegendUp.Begin();
                    // Hidden rather than Collapsed keeps the control's layout space reserved.
                    this.Visibility = Visibility.Hidden;

                }
            }
        }
        /// <summary>
        /// used when a user wants to close the form using Escape from keyboard
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">KeyEgeventArgs</param>
        void flipflops_KeyUp(object sender, KeyEventArgs e)
        {
            keyups(this, new EventArgs());
        }
        /// <summary>
        /// fill the grid with all shortcut information supplied by user
        /// </summary>
        /// <param name="lShortcutInfo"></param>
        /// <param name="IsGridUsed"></param>
        public void FillGrid(List<tbllds> lShortcutInfo, bool IsGridUsed = true)
        {
            List<tbllds> itemlist = new List<tbllds>();

            // This first entry becomes row 0 and is drawn in the header style; with the four
            // entries after it, the fixed part has five rows.
            itemlist.Add(new tbllds { STr1 = "COMMAND", STr2 = "should be pressed with", STr3 = "Will give the desired output.", STr4 = "" });
            itemlist.Add(new tbllds { STr1 = "ENTER", STr2 = "", STr3 = "Move to Next Control", STr4 = null });
            itemlist.Add(new tbllds { STr1 = "F9", STr2 = "", STr3 = "Report Preview", STr4 = null });
            itemlist.Add(new tbllds { STr1 = "F1", STr2 = "", STr3 = "F1", STr4 = null });

            itemlist.Add(new tbllds { STr1 = "SHIFT + ESCAPE", STr2 = "", STr3 = "Escape Fron Form_Ex:CLOSE WINDOW" });
            // Grid shortcuts add five more rows, so the list holds ten entries before the caller's
            // items.
            if (IsGridUsed == true)
            {
                itemlist.Add(new tbllds { STr1 = "CTRL ENTER", STr2 = "should be pressed with :", STr3 = "In Add Mode_In Grid" });
                itemlist.Add(new tbllds { STr1 = "CTRL ENTER", STr2 = "should be pressed with :", STr3 = "In Edit Mode_Ex:Update_If Any Record is Selected." });
                itemlist.Add(new tbllds { STr1 = "F4", STr2 = "", STr3 = "Delete" });
                itemlist.Add(new tbllds { STr1 = "F2", STr2 = "", STr3 = "Edit" });
                itemlist.Add(new tbllds { STr1 = "CTRL", STr2 = "should be pressed with :", STr3 = "In Grid,whichever selected.in grid" });
            }
            // Caller items follow the built-in ones in their given order; a null list makes
            // AddRange throw ArgumentNullException.
            itemlist.AddRange(lShortcutInfo);
            // The two checks are not exclusive. With 17 or more items both blocks run and the
            // second sets the larger values, while 15 or 16 items get only the first. For example,
            // IsGridUsed with 6 caller items gives 16 items and a 508-high middle path.
            if (itemlist.Count > 14)
            {
                Canvas.SetTop(grdCls, 115);
                Canvas.SetTop(arwLgndClose, 430);
                pthMiddle.Height = 508;
            }
            if (itemlist.Count > 16)
            {
                Canvas.SetTop(grdCls, 130);
                Canvas.SetTop(arwLgndClose, 470);
                pthMiddle.Height = 558;
            }

            // Four fixed-width columns and one 15-pixel row per item are appended to whatever
            // grdCls already holds; nothing is cleared, so a second call stacks further columns,
            // rows and text blocks.
            int r = itemlist.Count;
            ColumnDefinition wwq = null;
            wwq = new ColumnDefinition();
            wwq.Width = new GridLength(100); grdCls.ColumnDefinitions.Add(wwq); wwq = new ColumnDefinition();
            wwq.Width = new GridLength(100); grdCls.ColumnDefinitions.Add(wwq); wwq = new ColumnDefinition();
            wwq.Width = new GridLength(180); grdCls.ColumnDefinitions.Add(wwq); wwq = new ColumnDefinition();
            wwq.Width = new GridLength(150); grdCls.ColumnDefinitions.Add(wwq); for (int o = 0; o < r; o++)

            {
                RowDefinition crd = new RowDefinition(); crd.Height = new GridLength(15); grdCls.RowDefinitions.Add(crd);

            }
            int aindex = 0;
            for (int i = 0; i < itemlist.Count; i++)
            {
                // aindex rises with i, so only the first item gets the size 10 header style; later
                // rows use size 9, with the first two columns in one color and the last two in
                // white.
                if (aindex == 0)
                {
                    System.Windows.Media.Color tx = System.Windows.Media.Color.FromArgb(255, 222, 184, 135);
                    SetTextBlk(itemlist[i].STr1, tx, 10, aindex, 0);
                    SetTextBlk(itemlist[i].STr2, tx, 10, aindex, 1);
                    SetTextBlk(itemlist[i].STr3, tx, 10, aindex, 2);
                    SetTextBlk(itemlist[i].STr4, tx, 10, aindex, 3);
                }
                else
                {
                    System.Windows.Media.Color tx = System.Windows.Media.Color.FromArgb(255, 00, 255, 00);
                    System.Windows.Media.Color tx1 = System.Windows.Media.Color.FromArgb(255, 255, 255, 255);
                    SetTextBlk(itemlist[i].STr1, tx, 09, aindex, 0);
                    SetTextBlk(itemlist[i].STr2, tx, 09, aindex, 1);
                    SetTextBlk(itemlist[i].STr3, tx1, 09, aindex, 2);
                    SetTextBlk(itemlist[i].STr4, tx1, 09, aindex, 3);
                }
                aindex++;
            }
        }
        /// <summary>
        /// This will set the data to grid in Run Time
        /// </summary>
        /// <param name="str1">Specied Data</param>
        /// <param name="tx">Color Code</param>
        /// <param name="size">Size of font</param>
        /// <param name="arow">rows</param>
        /// <param name="acol">column</param>
        private void SetTextBlk(string str1, System.Windows.Media.Color tx, int size, int arow, int acol)
        {

            // Each call adds one new TextBlock at row arow and column acol; existing content in
            // that cell is not checked or removed.
            TextBlock txblk = new TextBlock();
            txblk.Text = str1; txblk.FontSize = size;
            txblk.Foreground = new System.Windows.Media.SolidColorBrush(tx);
            Grid.SetColumn(txblk, acol);
            Grid.SetRow(txblk, arow);
            grdCls.Children.Add(txblk);

        }
        /// <summary>
        /// will able close the form using mouse event
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">MouseButtonEventArgs</param>
        private void arwLgndClose_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Passes the close request to the host; visibility is left unchanged here.
            this.CloseEventClickEvent(this, new EventArgs());
        }
    }

    /// <summary>
    /// getter,setter for value
    /// </summary>
    public class tbllds
    {
        /// <summary>
        /// Backing fields for the grid text; STr1 to STr4 fill columns 0 to 3 in FillGrid.
        /// </summary>
        string str1, str2, str3, str4;

        public string STr1
        {
            get
            {
                return str1;
            }

            set
            {
                str1 = value;
            }
        }

        public string STr2
        {
            get
            {
                return str2;
            }

            set
            {
                str2 = value;
            }
        }

        public string STr3
        {
            get
            {
                return str3;
            }

            set
            {
                str3 = value;
            }
        }

        public string STr4
        {
            get
            {
                return str4;
            }

            set
            {
                str4 = value;
            }
        }


    }
}
