/*
 * Lets the user save, update, delete and restore named letter layouts for one report code through
 * the MIS reports service. The constructor requests the layout list; its completion handler
 * assigns the list to the combo box, and a registered ItemsSource notification then picks the
 * starting layout and sets the default check boxes. Saving serializes a LetterLayout that carries
 * the caller's letter byte arrays, compresses it and uploads it as a file. SaveLayout or
 * UpdateLayout is called only once the upload reports Uploaded, chosen by the shared Status field.
 * Restoring fetches the stored stream into testStream and raises RestoredLayout for the owner.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using Model;
using TalteTra;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using FenraTo.MISReportProxy;

namespace FenraTo
{
  /// <summary>
  /// Interaction logic for SaveLetterLayout.xaml
  /// </summary>
  public partial class SaveLetterLayout
  {
    string lcUact = "";
    /// <summary>
    /// Tracks the combo's current selection and is refreshed whenever the selected index changes.
    /// </summary>
    LetterLayout layout = new LetterLayout();
    Uploader objUploader;
    /// <summary>
    /// Letter byte arrays handed in by the caller; every save or update serializes them into
    /// LayoutStream.
    /// </summary>
    List<byte[]> mListLetter = new List<byte[]>();
    /// <summary>
    /// "I" means insert and "U" means update; the upload completion handler reads it when the
    /// upload finishes, not when it starts.
    /// </summary>
    string Status = "I";

    public SaveLetterLayout(List<byte[]> mList,string ReportCode)
    {
      InitializeComponent();
      // Selection logic waits for loSvc_GetLayoutCompleted to assign the list, because the layouts
      // are not yet loaded when the constructor runs.
      AppControls.ControlFinder.RegisterForNotification("ItemsSource", cboLayoutName, typeof(ComboBoxEdit), ItemSourceChanged);

      mListLetter = mList;
      // "Default" makes ItemSourceChanged pick the first layout unless the owner sets another name
      // before the list arrives.
      LoadedLayout = "Default";
      ctxtReportCode.Text = ReportCode;
      // Sends ctxtReportCode.Text, so it must run after the report code is set above.
      getLayoutName();
    }
    #region For checking for ItemSource
    protected void ItemSourceChanged(object o, DependencyPropertyChangedEventArgs e)
    {
      ComboBoxEdit obj = o as ComboBoxEdit;
      if (obj == null)
        return;
      if (obj.ItemsSource != null)
      {
        List<Model.LetterLayout> mColl = obj.ItemsSource as List<Model.LetterLayout>;
        // loSvc_GetLayoutCompleted always assigns a List<LetterLayout>, and that list is empty
        // when the call fails.
        if (mColl.Count == 0)
        {
          // With no layouts, the dialog switches to insert mode and forces Default to Yes with No
          // locked, so the first saved layout becomes the default.
          setControls("I");
          chkIsDefaultNo.IsChecked = false;
          chkIsDefaultYes.IsChecked = true;
          chkIsDefaultNo.IsEnabled = false;
          AppControls.MessageHelper.Show("Default Letter Layout does not Exist. Please save this layout to proceed.");
        }
        else
        {
          // A named LoadedLayout selects the first entry with that name. "Default" or null selects
          // mColl[0]; for example, LoadedLayout = "Default" gives index 0.
          Model.LetterLayout mStructLayout = (LoadedLayout != null && LoadedLayout != "Default") ? mColl.Where(c => c.LayoutName == (LoadedLayout)).ToList().ElementAt(0) : mColl[0];
          obj.SelectedIndex = mColl.IndexOf(mStructLayout);
          setDefaultValue(mStructLayout);
          chkIsDefaultNo.IsEnabled = true;
        }
        // No add is in progress in either case, so Cancel has nothing to undo.
        btnCancel.IsEnabled = false;
      }
      else
      {
        setControls("I");
        btnCancel.IsEnabled = false;
      }
    }
    #endregion

    /// <summary>
    /// Raised after testStream has been filled from a restored layout.
    /// </summary>
    public event EventHandler RestoredLayout;

    /// <summary>
    /// Holds the deserialized byte-array list from the last restore, or null if the result was
    /// another type.
    /// </summary>
    public List<Byte[]> testStream
    {
      get;
      set;
    }

    public string LoadedLayout
    {
      get;
      set;
    }

    /// <summary>
    /// Maps IsDefault to the two check boxes and allows delete only when the layout is not "Y". Any
    /// other value leaves both boxes unchecked and delete enabled.
    /// </summary>
    private void setDefaultValue(Model.LetterLayout obj)
    {
      try
      {
        chkIsDefaultYes.IsChecked = (obj.IsDefault == "Y" ? true : false);
        btnDeletLyut.IsEnabled = (obj.IsDefault == "Y" ? false : true);
        chkIsDefaultNo.IsChecked = (obj.IsDefault == "N" ? true : false);
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    #region To add and save layout
    /// <summary>
    /// The button's Content text acts as its mode. The first click enters insert mode, and the
    /// second validates the typed name and saves.
    /// </summary>
    private void btnAddLyut_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        if (btnAddLyut.Content.ToString() == "Add")
        {
          setControls("I");
          btnAddLyut.Content = "Save";
          btnAddLyut.SetToolTip(new System.Windows.Controls.ToolTip { Content = "Click to save letter layout." });
          btnCancel.IsEnabled = true;
        }
        else
        {
          if (txtReportName.Text == "")
          {
            AppControls.MessageHelper.Show("Please Enter Layout Name");
            return;
          }
          else
          {
            // The "I" mode takes the name from txtReportName instead of the combo box.
            Model.LetterLayout newLayout = getLayoutInfo("I");
            layoutsave(newLayout);
            clear();
            btnAddLyut.SetToolTip(new System.Windows.Controls.ToolTip { Content = "Click to add new letter layout." });
            Status = "I";
            btnAddLyut.Content = "Add";
            // The window hides right away; the save result is shown later by the service
            // completion handler.
            this.Hide();
          }
        }
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    private void btnUpdtlyut_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        // Status must be set before layoutsave so that the upload completion handler calls
        // UpdateLayout.
        Status = "U";
        Model.LetterLayout updLayout = getLayoutInfo("U");
        layoutsave(updLayout);
        this.Hide();
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }
    #endregion

    private void btnDeletLyut_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        prgrBarSvGrdLyt.Visibility = Visibility.Visible;
        Model.LetterLayout dltLayout = cboLayoutName.SelectedItem as Model.LetterLayout;
        // The report code comes from the text box. A non-numeric value makes Convert.ToInt32
        // throw, and the catch below logs it.
        dltLayout.NReportCode = Convert.ToInt32(ctxtReportCode.Text);
        MISReportsServiceClient loSvc1 = ServiceFactory.CreateMISReportsClient();
        loSvc1.DeleteLayoutCompleted += new EventHandler<DeleteLayoutCompletedEventArgs>(loSvc1_DeleteLayoutCompleted);
        loSvc1.DeleteLayoutAsync(dltLayout);
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    void loSvc1_DeleteLayoutCompleted(object sender, DeleteLayoutCompletedEventArgs e)
    {
      // The dialog proceeds only when DeCompressor.ErrorHandle accepts e.Error; otherwise the
      // progress bar stays visible and the window stays open.
      if (DeCompressor.ErrorHandle(e.Error))
      {
        prgrBarSvGrdLyt.Visibility = Visibility.Collapsed;
        AppControls.MessageHelper.Show(e.Result);
        this.Hide();
      }
    }

    private void btnLoad_Click(object sender, RoutedEventArgs e)
    {
      try
      {
        getLayoutStream();
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Public so the owner can restore the layout named in the combo box without pressing Load.
    /// </summary>
    public void getLayoutStream()
    {
      try
      {
        string lcGrid = string.Empty;
        lcGrid = cboLayoutName.Text;
        MISReportsServiceClient loSvc = ServiceFactory.CreateMISReportsClient();
        loSvc.GetLayoutStreamCompleted += new EventHandler<GetLayoutStreamCompletedEventArgs>(loSvc_GetLayoutStreamCompleted);
        loSvc.GetLayoutStreamAsync(ctxtReportCode.Text, lcGrid);
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    void loSvc_GetLayoutStreamCompleted(object sender, GetLayoutStreamCompletedEventArgs e)
    {
      List<byte[]> mStreamCollection = new List<byte[]>();
      byte[] loCompress = null;
      if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loCompress, true))
      {
        if (mStreamCollection != null)
        {
          // The decompressed bytes are deserialized and cast to List<byte[]>, and subscribers read
          // the result through testStream.
          object o = Serialization.Server.Deserialize(loCompress);
          testStream = o as List<byte[]>;
          if (RestoredLayout != null)
          {
            RestoredLayout(this, new EventArgs());
          }
        }
        this.Hide();
        // The message appears only when the Load button has focus, so restores started by the
        // owner through getLayoutStream stay silent.
        if (btnLoad.IsFocused)
        {
          AppControls.MessageHelper.Show("Layout restored successfully");
        }
      }
    }

    private void cboLayoutName_SelectedIndexChanged(object sender, RoutedEventArgs e)
    {
      try
      {
        layout = cboLayoutName.SelectedItem as Model.LetterLayout;
        if (layout != null)
        {
          setDefaultValue(layout);
        }
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    #region To save/update layout
    /// <summary>
    /// Builds the upload file name from a random number from 0 to 4999 followed by today's date in
    /// dd-MM-yyyy form and ".txt". The compressed, serialized layout is the file content.
    /// </summary>
    private void layoutsave(Model.LetterLayout mStruct)
    {
      try
      {
        Random RandonNumber = new Random();
        string randomFileName = RandonNumber.Next(0, 5000) + DateTime.Today.ToString("dd-MM-yyyy") + ".txt";

        Byte[] mBytes = ServerSerialization.Client.Serialize(mStruct);
        Byte[] compData = DeCompressor.GetCompressedByteArray(mBytes);

        objUploader = new Uploader(randomFileName, compData);
        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
        objUploader.StartUpload();
      }
      catch (Exception loe)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loe.Message, loe.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    void objUploader_UploadError(object sender, UploadErrorEventArgs e)
    {
      AppControls.MessageHelper.Show(e.Message);
    }

    void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
    {
      // The upload state is compared by its string name; any state other than "Uploaded" makes no
      // service call.
      if (((object)e.ItemInfo.State).ToString() == "Uploaded")
      {
        MISReportsServiceClient layoutsvc = ServiceFactory.CreateMISReportsClient();
        string lcFileName = e.ItemInfo.Name.ToString();
        // The uploaded file name is registered through SaveLayout for "I" or UpdateLayout for "U";
        // any other Status calls neither.
        if (Status == "I")
        {
          layoutsvc.SaveLayoutCompleted += new EventHandler<SaveLayoutCompletedEventArgs>(loWebSrv1_SaveLayoutCompleted);
          layoutsvc.SaveLayoutAsync(lcFileName);
        }
        if (Status == "U")
        {
          layoutsvc.UpdateLayoutCompleted += new EventHandler<UpdateLayoutCompletedEventArgs>(loWebSrv1_UpdateLayoutCompleted);
          layoutsvc.UpdateLayoutAsync(lcFileName);
        }
      }
    }

    void loWebSrv1_UpdateLayoutCompleted(object sender, UpdateLayoutCompletedEventArgs e)
    {
      if (DeCompressor.ErrorHandle(e.Error))
      {
        prgrBarSvGrdLyt.Visibility = Visibility.Collapsed;
        AppControls.MessageHelper.Show(e.Result);
      }
    }

    void loWebSrv1_SaveLayoutCompleted(object sender, SaveLayoutCompletedEventArgs e)
    {
      if (DeCompressor.ErrorHandle(e.Error))
      {
        prgrBarSvGrdLyt.Visibility = Visibility.Collapsed;
        AppControls.MessageHelper.Show(e.Result);
      }
    }
    #endregion

    /// <summary>
    /// Resets the selection to the first layout and marks the default as No.
    /// </summary>
    private void clear()
    {
      try
      {
        cboLayoutName.SelectedIndex = 0;
        chkIsDefaultNo.IsChecked = true;
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Enables or disables the layout combo box and the Yes box together.
    /// </summary>
    private void isEnable(bool enable)
    {
      try
      {
        cboLayoutName.IsEnabled = enable;
        chkIsDefaultYes.IsEnabled = enable;
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    #region To set control according to situation
    /// <summary>
    /// Returns to browse mode and reapplies the selected layout's default flags. With no selection,
    /// setDefaultValue receives null, and the exception is caught and logged there.
    /// </summary>
    private void btnCancel_Click(object sender, RoutedEventArgs e)
    {
      setControls("C");
      btnAddLyut.Content = "Add";
      txtReportName.Text = "";
      btnAddLyut.SetToolTip(new System.Windows.Controls.ToolTip { Content = "Click to add new grid layout." });
      Model.LetterLayout mLayout = cboLayoutName.SelectedItem as Model.LetterLayout;
      setDefaultValue(mLayout);
    }

    /// <summary>
    /// "I" shows the name text box in place of the combo box and disables update and delete. Any
    /// other value restores browse mode with Load visible.
    /// </summary>
    private void setControls(string status)
    {
      try
      {
        lNameCboItem.Visibility = status == "I" ? Visibility.Collapsed : Visibility.Visible;
        lNametxtItem.Visibility = status == "I" ? Visibility.Visible : Visibility.Collapsed;
        if (status == "I")
        {
          btnUpdtlyut.IsEnabled = false;
          btnDeletLyut.IsEnabled = false;
          btnCancel.Visibility = Visibility.Visible;
          btnLoad.Visibility = Visibility.Collapsed;
          btnAddLyut.Content = "Save";
          chkIsDefaultNo.IsChecked = true;
          chkIsDefaultYes.IsChecked = false;
        }
        else
        {
          btnUpdtlyut.IsEnabled = true;
          btnDeletLyut.IsEnabled = true;
          btnCancel.Visibility = Visibility.Collapsed;
          btnLoad.Visibility = Visibility.Visible;
          btnAddLyut.Content = "Add";
        }
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }
    #endregion

    #region Framework for Saving Layout
    /// <summary>
    /// The parameter shadows the lcUact field. Update takes the name from the combo box and insert
    /// takes it from the text box.
    /// </summary>
    private Model.LetterLayout getLayoutInfo(string lcUact)
    {
      Model.LetterLayout mLayout = new Model.LetterLayout();

      mLayout.Status = lcUact;
      mLayout.LCDefault = (chkIsDefaultYes.IsChecked) == true ? "Y" : "N";

      if (lcUact != "I")
      {
        mLayout.LayoutName = cboLayoutName.Text;
      }
      else
      {
        mLayout.LayoutName = txtReportName.Text;
      }

      // An empty report code only shows a message; the layout is still returned without
      // NReportCode being set.
      if (ctxtReportCode.Text == "")
      {
        AppControls.MessageHelper.Show("Please Enter Report Code!!");
      }
      else
      {
        mLayout.NReportCode = Convert.ToInt32(ctxtReportCode.Text);
      }

      // The layout carries the serialized letter bytes that were passed to the constructor.
      mLayout.LayoutStream = ServerSerialization.Client.Serialize(mListLetter);
      return mLayout;
    }
    #endregion

    /// <summary>
    /// Requests the layouts stored for the current report code; the reply is handled by
    /// loSvc_GetLayoutCompleted.
    /// </summary>
    private void getLayoutName()
    {
      try
      {
        string lcGrid = string.Empty;
        MISReportsServiceClient loWebSrv = ServiceFactory.CreateMISReportsClient();
        loWebSrv.GetLayoutCompleted += new EventHandler<GetLayoutCompletedEventArgs>(loSvc_GetLayoutCompleted);
        loWebSrv.GetLayoutAsync(ctxtReportCode.Text, lcGrid);
      }
      catch (Exception loEx)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodInfo.GetCurrentMethod().Name);
      }
    }

    void loSvc_GetLayoutCompleted(object sender, GetLayoutCompletedEventArgs e)
    {
      List<Model.LetterLayout> mColl = new List<Model.LetterLayout>();
      // A failed call or failed decompression assigns an empty list, so ItemSourceChanged takes
      // the no-layout path.
      if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mColl, false))
        cboLayoutName.ItemsSource = mColl;
      else
        cboLayoutName.ItemsSource = new List<Model.LetterLayout>();
    }
    #region To set default value CheckEdit
    /// <summary>
    /// The two boxes mirror each other so that exactly one is checked. Changing one fires the
    /// other's handler, which writes back the value already set, so the chain stops there.
    /// </summary>
    private void chkIsDefaultYes_EditValueChanged(object sender, EditValueChangedEventArgs e)
    {
      if (chkIsDefaultYes.IsChecked == true)
        chkIsDefaultNo.IsChecked = false;
      else
        chkIsDefaultNo.IsChecked = true;
    }
    private void chkIsDefaultNo_EditValueChanged(object sender, EditValueChangedEventArgs e)
    {
      if (chkIsDefaultNo.IsChecked == true)
        chkIsDefaultYes.IsChecked = false;
      else
        chkIsDefaultYes.IsChecked = true;
    }
    #endregion
  }
}
