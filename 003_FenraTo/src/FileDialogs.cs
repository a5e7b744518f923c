using System;
using Microsoft.Win32;
using System.IO;
using System.Collections.Generic;

namespace FenraTo
{
    /// <summary>
    /// Thin wrapper over the WPF open dialog. Its members forward to the inner dialog.
    /// </summary>
    public class OpenFileDialog
    {
        public Boolean Multiselect
        { get; set; }

        public FileInfo File
        { get; set; }

        public IEnumerable<FileInfo> Files
        { get; set; }

        /// <summary>
        /// Passes straight through to the inner dialog, as in "Text (*.txt)|*.txt".
        /// </summary>
        public String Filter
        {
            get
            {
                return _OpenFileDialog.Filter;
            }
            set
            {
                _OpenFileDialog.Filter = value;
            }
        }

        /// <summary>
        /// The chosen file's full path, from the inner dialog.
        /// </summary>
        public String FileName
        {
            get
            {
                return _OpenFileDialog.FileName;
            }
        }

        /// <summary>
        /// Returns true only when the user confirmed a file. Cancel gives false.
        /// </summary>
        public Boolean? ShowDialog()
        {
            // Multiselect may be set after the constructor copied it, so it is passed on here.
            _OpenFileDialog.Multiselect = Multiselect;
            Boolean? result = _OpenFileDialog.ShowDialog();
            if (result == true)
            {
                File = new FileInfo(_OpenFileDialog.FileName);
                List<FileInfo> files = new List<FileInfo>();
                foreach (String name in _OpenFileDialog.FileNames)
                    files.Add(new FileInfo(name));
                Files = files;
            }
            return result;
        }

        /// <summary>
        /// Opens the selected file for reading. It throws if no file was chosen.
        /// </summary>
        public Stream OpenFile()
        {
            return _OpenFileDialog.OpenFile();
        }

        /// <summary>
        /// Opens every selected file for reading, in the order the inner dialog gives them
        /// (callers' use, with Multiselect set).
        /// </summary>
        public Stream[] OpenFiles()
        {
            return _OpenFileDialog.OpenFiles();
        }

        /// <summary>
        /// Public so callers can set dialog options this wrapper does not expose.
        /// </summary>
        public Microsoft.Win32.OpenFileDialog _OpenFileDialog = null;

        public OpenFileDialog()
        {
            _OpenFileDialog = new Microsoft.Win32.OpenFileDialog();
            _OpenFileDialog.Multiselect = Multiselect;
            // Appends the default extension when the user types a name without one.
            _OpenFileDialog.AddExtension = true;
        }
    }

    /// <summary>
    /// Thin wrapper over the WPF save dialog. Its properties read and write the inner dialog.
    /// </summary>
    public class SaveFileDialog
    {
        /// <summary>
        /// Gets or sets the filter string, which determines the choices that
        /// appear in the "Save as file type" or "Files of type" box in the dialog box
        /// (eg: "Text documents (*.txt)|*.txt|All files (*.*)|*.*"
        /// </summary>
        public string Filter
        {
            get
            {
                return this._SaveFileDialog.Filter;
            }
            set
            {
                this._SaveFileDialog.Filter = value;
            }
        }

        /// <summary>
        /// Gets or sets the default file extension to be added to file names if the user does
        /// not explicitly type an extension.
        /// </summary>
        public string DefaultExt
        {
            get
            {
                return this._SaveFileDialog.DefaultExt;
            }
            set
            {
                this._SaveFileDialog.DefaultExt = value;
            }
        }

        /// <summary>
        /// Gets or sets the default location and file name shown when the user opens the dialog box.
        /// </summary>
        public string DefaultFileName
        {
            // Shares the inner FileName with FileName, so setting either one changes both.
            get
            {
                return this._SaveFileDialog.FileName;
            }
            set
            {
                this._SaveFileDialog.FileName = value;
            }
        }

        /// <summary>
        /// Returns the complete path of the selected file.
        /// eg: c:\data\Invoice.2006.txt
        /// </summary>
        public string FileName
        {
            get
            {
                return this._SaveFileDialog.FileName;
            }
            set
            {
                this._SaveFileDialog.FileName = value;
            }
        }

        /// <summary>
        /// Gets or sets the index of the filter currently selected in the file dialog box.
        /// </summary>
        public int FilterIndex
        {
            // One-based: 1 selects the first filter pair.
            get
            {
                return this._SaveFileDialog.FilterIndex;
            }
            set
            {
                this._SaveFileDialog.FilterIndex = value;
            }
        }

        /// <summary>
        /// Returns the file name and extension for the selected file
        /// </summary>
        public string SafeFileName
        {
            get;
            set;
        }

        private Microsoft.Win32.SaveFileDialog _SaveFileDialog = null;

        public SaveFileDialog()
        {
            // Must be created before any property is touched, because every accessor dereferences
            // it.
            _SaveFileDialog = new Microsoft.Win32.SaveFileDialog();
            _SaveFileDialog.Filter = Filter;
            _SaveFileDialog.DefaultExt = DefaultExt;
            _SaveFileDialog.FileName = DefaultFileName;
            _SaveFileDialog.FilterIndex = FilterIndex;
        }

        public Boolean? ShowDialog()
        {
            Boolean? result = _SaveFileDialog.ShowDialog();
            if (result == true)
                SafeFileName = _SaveFileDialog.SafeFileName;
            return result;
        }

        /// <summary>
        /// Creates the chosen file, or truncates an existing one, for writing.
        /// </summary>
        public Stream OpenFile()
        {
            return _SaveFileDialog.OpenFile();
        }
    }
}
