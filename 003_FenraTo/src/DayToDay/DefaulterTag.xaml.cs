/*
 * Shows clients flagged as defaulters over a chosen number of days, lets the user toggle a
 * per-client auto-clear flag with the Space key, and sends the flagged client codes back to update
 * their defaulter tag. Refresh computes a cutoff date and calls the day-to-day service
 * asynchronously. Its completion handler decompresses the result into the shared list that backs
 * the grid, and enables Save only when rows arrive. Save reads the same list, collecting codes
 * whose flag is 1. A converter paints an integer value of 1 green and anything else transparent,
 * and Dispose detaches handlers, aborts the service client and clears references.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System.Windows.Markup;

namespace FenraTo.DayToDay
{
    /// <summary>
    /// Interaction logic for DefaulterTag.xaml
    /// </summary>
    public partial class DefaulterTag : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Used only while gridColumnGenerator builds the columns, and set back to null there.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Replaced by a new client on every Refresh or Save; each completion handler and Dispose
        /// detach the handlers attached to it.
        /// </summary>
        DayToDayServiceClient mClient = null;
        /// <summary>
        /// Filled by the load completion handler and read by Save and the Space toggle. Save is
        /// enabled only after a non-empty load has assigned it.
        /// </summary>
        List<DefaulterTagSC> lstDefaulterClient = null;
        #endregion

        #region LayOut
        public DefaulterTag()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
            gridColumnGenerator();
            // Save stays disabled until a load returns at least one row.
            ActControl.EnableButton(ButtonType.Save, false);
            txtDate.Text = DateTime.Now.ToString("dd/MM/yyyy");
        }
        #endregion

        #region Action Control

        public void ActionControl()
        {
            // The action bar invokes these delegates; each handler returns true whatever its
            // outcome.
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.SaveFunc = new Func<bool>(Save_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }
        #endregion

        #region ShortCutBind

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        private void ShortCutBind()
        {
            List<tbllds> l = new List<tbllds>();
            l.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save", STr4= "DefaulterTagUpdate" });
            l.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(l, true);
            l = null;
        }
        #endregion

        #region GridColumnGenerator

        public void gridColumnGenerator()
        {
            // The six pipe-separated strings are parallel: the nth segment of each describes the
            // same grid column, bound to the nth field name.
            string strHeader = "Client Code|Client Name|Family|Branch Code|SubFamily|Dealer Code|Teamleader|Introducer Code|Relationship Code|" +
                               "Tran Date|Debit Amount|Total Times|Last Default Date|Defaulter Tag Date|Total Receipts|Receipt|Defaulter Tag|Auto Clear";
                               

            string strwidth = "120|250|70|70|70|70|70|70|90|80|90|80|80|80|80|80|80|80|80";

            string strAlign = "C|C|C|C|C|C|C|C|C|D|N2|NI|D|D|N2|N2|C|NI";

            string strFldName = "CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADCODE|CINTROCODE|CRELATCODE|" +
                                "DTRDATE|NDEBITAMT|NTOTTIMES|DMAXDATE|DDEFTAGDATE|NTOTRECEIPT|NRECEIPT|CDEFAULTERTAG|NAUTOCLEAR";
                                

            // Sub-family, dealer, team leader, introducer and relationship code columns are
            // generated but hidden.
            string strVisibleIndex = "Y|Y|Y|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";

            // Debit amount, total times, total receipts and receipt are the read-only columns.
            string strReadOnly = "N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|Y|Y|N|N";

            // The SearchBox only generates the column definitions into grConDefaulter and is
            // disposed straight after.
            using (grdColumnGenerate = new SearchBox())
            {
                grdColumnGenerate.Generate(strHeader, strFldName, strVisibleIndex, strwidth, strAlign, strReadOnly, grConDefaulter, "");
            }

            strHeader = null;
            strwidth = null;
            strAlign = null;
            strFldName = null;
            strVisibleIndex = null;
            strReadOnly = null;
            grdColumnGenerate = null;

        }

        #endregion

        #region Form Actions

        private bool Refresh_Click()
        {
            if (!string.IsNullOrEmpty(txtNoOfDays.Text))
            {
                // The cutoff is now minus the entered days, keeping the time of day; entering 7
                // passes the moment seven days back. The text must parse as an integer for
                // Convert.ToInt32.
                DateTime dt = Convert.ToDateTime((DateTime.Now).AddDays(-1 * Convert.ToInt32(txtNoOfDays.Text)));
                IsLoading = true;
                mClient = ServiceFactory.CreateDayToDayClient();
                // The handler is attached to this fresh client and removed again when the call
                // completes, so repeated refreshes do not stack handlers.
                mClient.getClientdefaulterCompleted += new EventHandler<getClientdefaulterCompletedEventArgs>(mClient_getClientdefaulterCompleted);
                mClient.getClientdefaulterAsync(dt);
            }
            else
                MessageHelper.Show("Please Enter Number Of Days");
            return true;
        }

        

        private bool Save_Click()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateDayToDayClient();
            List<string> LstClient = new List<string>();
            // Only rows marked with flag 1 by the Space toggle are sent.
            foreach (DefaulterTagSC item in lstDefaulterClient)
            {
                if (item.NAUTOCLEAR==1)
                    LstClient.Add(item.CCLIENTCODE);
            }

            if (LstClient.Count>0)
            {
                mClient.updateDefTagCompleted += new EventHandler<updateDefTagCompletedEventArgs>(mClient_updateDefTagCompleted);
                // Distinct removes repeats, since the toggle marks every row sharing a client code
                // and each row adds its code here.
                mClient.updateDefTagAsync(LstClient.Distinct().ToList());
            }
            else
            {
                // No call was made, so the loading indicator must be cleared here instead of in a
                // completion handler.
                IsLoading = false;
                MessageHelper.Show("Select at least Client");
            }

            LstClient = null;
            return true;
        }
        #endregion
        #region Events

        private void mClient_getClientdefaulterCompleted(object sender, getClientdefaulterCompletedEventArgs e)
        {
            IsLoading = false;
            // Removing with a new delegate works because delegates compare equal by target and
            // method.
            mClient.getClientdefaulterCompleted -= new EventHandler<getClientdefaulterCompletedEventArgs>(mClient_getClientdefaulterCompleted);
            // The grid and Save are reset before the result is checked, so a failed or empty load
            // leaves an empty grid with Save disabled.
            lstDefaulterClient = new List<DefaulterTagSC>();
            grConDefaulter.ItemsSource = null;
            ActControl.EnableButton(ButtonType.Save, false);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The service result is decompressed into the shared list through the out
                // parameter.
                if (DeCompressor.Execute<List<DefaulterTagSC>>(e.Result, out lstDefaulterClient))
                {
                    if (lstDefaulterClient.Count > 0)
                    {
                        grConDefaulter.ItemsSource = lstDefaulterClient;
                        ActControl.EnableButton(ButtonType.Save, true);
                        vwDefaulter.Focus();
                    }
                    else
                        MessageHelper.Show("No Details Exist");
                }
            }
        }

        private void mClient_updateDefTagCompleted(object sender, updateDefTagCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.updateDefTagCompleted -= new EventHandler<updateDefTagCompletedEventArgs>(mClient_updateDefTagCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only a result that reads "99" shows the success message; any other result shows
                // nothing here.
                if (e.Result.ToString() == "99")
                    MessageHelper.Show("Records Updated Successfully");
            }
        }
        #endregion

        #region Grid Events
        private void vwDefaulter_KeyDown(object sender, KeyEventArgs e)
        {

            try
            {
                // Keys are ignored until a load has bound data to the grid.
                if (grConDefaulter.ItemsSource != null)
                {
                    if (e.Key == Key.Space)
                    {

                        DefaulterTagSC dl = new DefaulterTagSC();
                        dl = vwDefaulter.FocusedRowData.Row as DefaulterTagSC;
                        int index = vwDefaulter.FocusedRowHandle;
                        // Space flips the flag: 0 becomes 1, any other value becomes 0. It applies
                        // to every row with the focused client code, so two rows for one client
                        // both change together.
                        if (dl.NAUTOCLEAR == 0)
                        {
                            foreach (DefaulterTagSC item in lstDefaulterClient)
                            {
                                if (item.CCLIENTCODE == dl.CCLIENTCODE)
                                    item.NAUTOCLEAR = 1;
                            }
                            // Reassigning the source rebuilds the rows so the changed flags
                            // appear, and the saved row handle puts focus back on the same row.
                            grConDefaulter.ItemsSource = null;
                            grConDefaulter.ItemsSource = lstDefaulterClient;
                            vwDefaulter.FocusedRowHandle = index;
                        }
                        else
                        {
                            foreach (DefaulterTagSC item in lstDefaulterClient)
                            {
                                if (item.CCLIENTCODE == dl.CCLIENTCODE)
                                    item.NAUTOCLEAR = 0;
                            }
                            grConDefaulter.ItemsSource = null;
                            grConDefaulter.ItemsSource = lstDefaulterClient;
                            vwDefaulter.FocusedRowHandle = index;
                        }
                        dl = null;


                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are written to the error log with the method name and not rethrown, so a
                // failure only skips this key press.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Dispose

        public string GetTitle()
        {
            return "Defaulter Tag";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // Initial focus goes to the action bar.
                return ActControl as Control;
            }
        }

        public void Dispose()
        {
            // Both handlers are detached before Abort so a pending call cannot run its handler
            // against the controls cleared below.
            if (mClient != null)
            {
                mClient.getClientdefaulterCompleted -= new EventHandler<getClientdefaulterCompletedEventArgs>(mClient_getClientdefaulterCompleted);
                mClient.updateDefTagCompleted -= new EventHandler<updateDefTagCompletedEventArgs>(mClient_updateDefTagCompleted);
                mClient.Abort();
                mClient = null;
            }
            grdColumnGenerate = null;
            lstDefaulterClient = null;
            // Releases the row template resource along with the grid view's own template below.
            this.Resources["greenBackgroundTemplateRow"] = null;
            txtDate = txtNoOfDays = null;
            ActControl = null;
            grConDefaulter.Columns.Clear();
            grConDefaulter.ItemsSource = null;
            grConDefaulter = null;
            vwDefaulter.KeyDown -= new KeyEventHandler(vwDefaulter_KeyDown);
            vwDefaulter.DataRowTemplate = null;
            vwDefaulter = null;
            MainLayout.DataContext = null;
            MainLayout = null;
            this.DataContext = null;
            this.Content = null;



        }
        #endregion

    }
    public class GridRunTimeStatusConverter : MarkupExtension, IValueConverter
    {
        /// <summary>
        /// Returning itself lets XAML use the converter inline as a markup extension without
        /// declaring it as a resource.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                // The value is cast to int, so only boxed integers are accepted. 1 gives an opaque
                // pure green brush; null, 0 or any other integer gives transparent.
                if ((int)value == 1)
                    return new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
                else if ((int)value != 0)
                    return new SolidColorBrush(Colors.Transparent);
                return new SolidColorBrush(Colors.Transparent);
            }
            return new SolidColorBrush(Colors.Transparent);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // The converter only works one way, from value to brush.
            throw new NotSupportedException();
        }
    }
}
