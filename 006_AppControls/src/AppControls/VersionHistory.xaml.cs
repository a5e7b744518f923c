/*
 * Implements a user control that browses PDF documents stored under a base URL by walking
 * plain-text listings downloaded with WebClient. On load it reads the listing at the base URL into
 * the year combo box, then reads the Recent listing into a second combo box. Choosing a year
 * fetches that year's month listing, and choosing a month fetches that month's file listing into
 * the grid. Clicking a grid entry or choosing a recent entry points the PDF viewer at a URL built
 * from those selections. Every listing is split into lines, and each line becomes a VersionList
 * that fills only the properties that listing needs. Each download callback writes the shared
 * totalContent buffer and one list field, and first checks that its target control is not null,
 * because the Unloaded handler nulls the controls.
 */
#pragma warning disable 1591

namespace AppControls
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics.CodeAnalysis;
    using System.IO;
    using System.Linq;
    using System.Net;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;

    /// <summary>
    /// Interaction logic for VersionHistory.xaml
    /// </summary>
    [SuppressMessage("StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here.")]
    public partial class VersionHistory : UserControl
    {
        /// <summary>
        /// The Data List
        /// </summary>
        private List<VersionList> _dataList = null;

        /// <summary>
        /// The Data List
        /// </summary>
        private List<VersionList> _dataList1 = null;

        /// <summary>
        /// The Data List
        /// </summary>
        private List<VersionList> _dataList2 = null;

        /// <summary>
        /// The my domain URL
        /// </summary>
        private string myDomainURL;

        /// <summary>
        /// The total content
        /// </summary>
        private string totalContent = string.Empty;

        /// <summary>
        ///  The Data List
        /// </summary>
        private List<VersionList> _dataList3 = null;

        /// <summary>
        /// Initializes a new instance of the <see cref="VersionHistory"/> class.
        /// </summary>
        public VersionHistory()
        {
            // The named controls exist only after InitializeComponent, so the handlers can be
            // attached only after this call.
            this.InitializeComponent();
            this.cmboFinYear.SelectedIndexChanged += this.cmboFinYear_SelectedIndexChanged;
            this.cmboMonth.SelectedIndexChanged += this.cmboMonth_SelectedIndexChanged;
            // Loaded starts the download chain, which first fills the year combo box and then the
            // recent list.
            this.Loaded += this.VersionHistory_Loaded;
        }

        /// <summary>
        /// Gets or sets my domain url.
        /// </summary>
        public string MyDomainURL
        {
            // Must be set before Loaded fires, because every request URL starts with this value.
            // Paths such as "FileList/Recent" are appended with no separator, so the base should
            // end in '/'.
            get { return this.myDomainURL; }
            set { this.myDomainURL = value; }
        }

        /// <summary>
        /// Handles the SelectedIndexChanged event of the cmboMonth control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        [SuppressMessage("StyleCop.CSharp.ReadabilityRules", "SA1101:PrefixLocalCallsWithThis", Justification = "Reviewed. Suppression is OK here.")]
        private void cmboMonth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            WebClient wc = new WebClient();
            if (!string.IsNullOrEmpty(this.cmboMonth.Text))
            {
                // The year part is the first four characters of the year text, so "2019-20" gives
                // "2019". Text shorter than four characters makes Substring throw. A month item
                // must be selected, or reading FinancialMonth fails on a null item.
                Uri src = new Uri(string.Format(this.MyDomainURL + "FileList/AccResources_{0}\\Versions\\{1}", this.cmboFinYear.Text.Substring(0, 4), (this.cmboMonth.SelectedItem as VersionList).FinancialMonth), UriKind.RelativeOrAbsolute);
                wc.OpenReadCompleted += (obj, src1) =>
                    {
                        // A download that finishes after Unloaded has nulled the grid is dropped
                        // here.
                        if (src1.Error == null && this.lstDataGrid != null)
                        {
                            using (StreamReader reader = new StreamReader(src1.Result))
                            {
                                this.totalContent = reader.ReadToEnd();
                                // NewLine's characters are used as separate split points, so on
                                // Windows "\r\n" splits on either character. RemoveEmptyEntries
                                // drops the empty pieces between them, so "a_1.pdf\r\nb_2.pdf\r\n"
                                // gives two lines.
                                this._dataList = totalContent.Split(System.Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries).Select(line =>
                                    {
                                        VersionList item = new VersionList();
                                        // Takes the text between the first and second underscore
                                        // and removes ".pdf", so "Acc_v2.pdf" shows as "v2". Every
                                        // line must contain an underscore, or index 1 is out of
                                        // range.
                                        item.VersionName = line.Split('_')[1].Replace(".pdf", string.Empty);
                                        // The full line is kept because the click handler needs it
                                        // to rebuild the file URL.
                                        item.ActualFileName = line;
                                        return item;
                                    }).ToList();

                                this.lstDataGrid.ItemsSource = this._dataList;
                            }
                        }
                    };
                // Returns at once; the grid is filled later, in the completion callback.
                wc.OpenReadAsync(src);
            }
        }

        /// <summary>
        /// Handles the SelectedIndexChanged event of the cmboFinYear control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        [SuppressMessage("StyleCop.CSharp.ReadabilityRules", "SA1101:PrefixLocalCallsWithThis", Justification = "Reviewed. Suppression is OK here.")]
        private void cmboFinYear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            WebClient wc;
            if (!string.IsNullOrEmpty(this.cmboFinYear.Text))
            {
                wc = new WebClient();
                // Same four-character year prefix as the month request; this request returns one
                // month name per line.
                Uri src = new Uri(string.Format(this.MyDomainURL + "FileList/AccResources_{0}\\Versions", this.cmboFinYear.Text.Substring(0, 4)), UriKind.RelativeOrAbsolute);
                wc.OpenReadCompleted += (obj, src1) =>
                    {
                        if (src1.Error == null && this.cmboMonth != null)
                        {
                            using (StreamReader reader = new StreamReader(src1.Result))
                            {
                                this.totalContent = reader.ReadToEnd();
                                this._dataList1 = totalContent.Split(System.Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries).Select(line =>
                                {
                                    VersionList item = new VersionList();
                                    item.FinancialMonth = line;
                                    return item;
                                }).ToList();

                                this.cmboMonth.ItemsSource = this._dataList1;
                                // Selects the last month in the listing: index 2 for three lines,
                                // and -1 (no selection) for an empty listing.
                                this.cmboMonth.SelectedIndex = this._dataList1.Count - 1;
                                this.cmboMonth.DisplayMember = "FinancialMonth";
                                this.cmboMonth.ValueMember = "FinancialMonth";
                            }
                        }
                    };
                wc.OpenReadAsync(src);
            }
        }

        /// <summary>
        /// Handles the Loaded event of the VersionHistory control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        [SuppressMessage("StyleCop.CSharp.ReadabilityRules", "SA1101:PrefixLocalCallsWithThis", Justification = "Reviewed. Suppression is OK here.")]
        private void VersionHistory_Loaded(object sender, RoutedEventArgs e)
        {
            // Detaching here makes the initial downloads run once, even if the control is loaded
            // into the tree again.
            this.Loaded -= this.VersionHistory_Loaded;
            if (!string.IsNullOrWhiteSpace(this.MyDomainURL))
            {
                Uri src;
                // The base URL itself returns the list of years, one per line.
                src = new Uri(this.MyDomainURL + "", UriKind.RelativeOrAbsolute);
                WebClient wc;
                wc = new WebClient();
                wc.OpenReadCompleted += (obj, src1) =>
                    {
                        if (src1.Error == null && this.cmboFinYear != null)
                        {
                            // Disposed in finally rather than with using, so the reader is closed
                            // even if reading or parsing throws.
                            StreamReader reader = new StreamReader(src1.Result);
                            try
                            {
                                this.totalContent = reader.ReadToEnd();
                                this._dataList2 = totalContent.Split(System.Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries).Select(line =>
                                {
                                    VersionList item = new VersionList();
                                    item.FinancialYear = line;
                                    return item;
                                }).ToList();

                                this.cmboFinYear.ItemsSource = this._dataList2;
                                this.cmboFinYear.DisplayMember = "FinancialYear";
                                this.cmboFinYear.ValueMember = "FinancialYear";
                            }
                            finally
                            {
                                if (reader != null)
                                {
                                    reader.Dispose();
                                }
                            }
                        }

                        // Runs outside the success check, so the recent list is requested even
                        // when the year download failed.
                        GetRecent();
                    };
                wc.OpenReadAsync(src);
            }

            // Subscribed even when no base URL is set, so cleanup still happens on unload.
            this.Unloaded += this.VersionHistory_Unloaded;
        }

        /// <summary>
        /// Handles the Unloaded event of the VersionHistory control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        [SuppressMessage("MaintainabilityRules", "SA1402:FileMayOnlyContainASingleClass", Justification = "Reviewed. Suppression is OK here.")]
        private void VersionHistory_Unloaded(object sender, RoutedEventArgs e)
        {
            this.cmboFinYear.SelectedIndexChanged -= this.cmboFinYear_SelectedIndexChanged;
            this.cmboMonth.SelectedIndexChanged -= this.cmboMonth_SelectedIndexChanged;
            // This handler is attached only after the recent list loads; removing a handler that
            // was never added is a no-op for C# events.
            this.cmboRecentFile.SelectedIndexChanged -= this.cmboRecentDetails_SelectedIndexChanged;
            this.Unloaded -= this.VersionHistory_Unloaded;
            this._dataList = null;
            this._dataList1 = null;
            this._dataList2 = null;
            this.MyDomainURL = null;
            // Item sources and the viewer source are cleared before the fields holding those
            // controls are set to null. Reversing the order would dereference null.
            this.lstDataGrid.ItemsSource = null;
            this.txtRecentFile = null;
            this.cmboFinYear.ItemsSource = null;
            this.cmboMonth.ItemsSource = null;
            this.pdfViewer.DocumentSource = null;
            this.cmboFinYear = null;
            this.cmboMonth = null;
            this.pdfViewer = null;
            this.lstDataGrid = null;
        }

        /// <summary>
        /// The dataGrid Row Mouse Left button Down
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseButtonEventArgs"/> instance containing the event data.</param>
        private void txtProductName_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Clicks that land on anything other than a TextBlock in the grid are ignored.
            if (e.OriginalSource is TextBlock)
            {
                TextBlock txt = (TextBlock)e.OriginalSource;
                VersionList test = null;
                // Matches on the displayed version name, so the first entry wins when names
                // repeat. With no match, test stays null and the URL step below throws.
                test = _dataList.Where(item => item.VersionName == txt.Text).FirstOrDefault();
                Uri src;
                // For year "2019-20", month "April" and file "Acc_v2.pdf", this yields base +
                // "FileList/AccResources_2019/Versions/April/Acc_v2\o\". Any ".pdf" in the month
                // or file name is replaced with the literal \o\.
                src = new Uri(string.Format("{0}FileList/AccResources_{1}/Versions/{2}/{3}", this.MyDomainURL, Convert.ToString((this.cmboFinYear.SelectedItem as VersionList).FinancialYear).Substring(0, 4), (this.cmboMonth.SelectedItem as VersionList).FinancialMonth.Replace(".pdf", @"\o\"), test.ActualFileName.Replace(".pdf", @"\o\")), UriKind.RelativeOrAbsolute);
                this.pdfViewer.DocumentSource = src;
                // Shows the opened version's name beside the viewer.
                this.txtRecentFile.Text = txt.Text;
            }
        }

        /// <summary>
        /// The Get Recent .
        /// </summary>
        private void GetRecent()
        {
            if (!string.IsNullOrWhiteSpace(this.MyDomainURL))
            {
                // The Recent listing returns one entry per line.
                Uri src = new Uri(this.MyDomainURL + "FileList/Recent", UriKind.RelativeOrAbsolute);

                WebClient wc = new WebClient();
                wc.OpenReadCompleted += (obj, src1) =>
                    {
                        // The viewer is checked instead of the combo box filled here, because both
                        // are nulled together only on unload.
                        if (src1.Error == null && this.pdfViewer != null)
                        {
                            using (StreamReader reader = new StreamReader(src1.Result))
                            {
                                this.totalContent = reader.ReadToEnd();
                                this._dataList3 = totalContent.Split(System.Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries).Select(line =>
                                {
                                    VersionList item = new VersionList();
                                    // Recent entries reuse the FinancialYear property, so the
                                    // combo box binds to "FinancialYear" below.
                                    item.FinancialYear = line;
                                    return item;
                                }).ToList();

                                this.cmboRecentFile.ItemsSource = _dataList3;
                                this.cmboRecentFile.DisplayMember = "FinancialYear";
                                this.cmboRecentFile.ValueMember = "FinancialYear";
                            }

                            // Attached only after a successful load, so a selection made while the
                            // list is empty cannot reach the handler. Because Loaded runs once,
                            // the handler is attached at most once.
                            this.cmboRecentFile.SelectedIndexChanged += this.cmboRecentDetails_SelectedIndexChanged;
                        }
                    };
                wc.OpenReadAsync(src);
            }
        }

        /// <summary>
        /// Handles the SelectedIndexChanged event of the cmboRecentDetails control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        [SuppressMessage("StyleCop.CSharp.ReadabilityRules", "SA1101:PrefixLocalCallsWithThis", Justification = "Reviewed. Suppression is OK here.")]
        private void cmboRecentDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Guards against a selection cleared by rebinding, and against a call made before the
            // recent list arrives.
            if (this._dataList3 != null && this.cmboRecentFile.SelectedItem != null)
            {
                string label = (this.cmboRecentFile.SelectedItem as VersionList).FinancialYear;
                // Uses the whole recent label, not a four-character prefix, and replaces ".pdf"
                // with the literal \d\. The label "2020-21.pdf" gives base +
                // "FileList/AccResources_2020-21\d\/Versions/Recent".
                Uri src = new Uri(string.Format("{0}FileList/AccResources_{1}/Versions/Recent", this.MyDomainURL, label.Replace(".pdf", @"\d\")), UriKind.RelativeOrAbsolute);
                this.pdfViewer.DocumentSource = src;
            }
        }
    }


    /// <summary>
    /// The Version List to Show version
    /// </summary>
    public class VersionList
    {
        /// <summary>
        /// The version name
        /// </summary>
        private string versionName;

        /// <summary>
        /// The actual file name
        /// </summary>
        private string actualFileName;

        /// <summary>
        /// The financial year
        /// </summary>
        private string financialYear;

        /// <summary>
        /// The financial month
        /// </summary>
        private string financialMonth;

        /// <summary>
        /// Gets or sets the name of the version.
        /// </summary>
        public string VersionName
        {
            // Filled only for file entries and used in two ways: shown in the grid, and matched
            // against the clicked text.
            get { return versionName; }
            set { versionName = value; }
        }

        /// <summary>
        /// Gets or sets the name of the actual file.
        /// </summary>
        public string ActualFileName
        {
            // The raw listing line, used to rebuild the PDF address when the entry is clicked.
            get { return actualFileName; }
            set { actualFileName = value; }
        }
        /// <summary>
        /// Gets or sets the financial year.
        /// </summary>
        public string FinancialYear
        {
            // Holds year lines for the year combo box, and also the recent entries from GetRecent.
            get { return financialYear; }
            set { financialYear = value; }
        }
        /// <summary>
        /// Gets or sets the financial month.
        /// </summary>
        public string FinancialMonth
        {
            // Holds one line of a year's Versions listing; it is also inserted into the file URL
            // as a path segment.
            get { return financialMonth; }
            set { financialMonth = value; }
        }
    }
}
