/*
 * Builds a client-detail form that shows a client's codes and a grid of debarred entries,
 * switching between an editable entry layout and a read-only view based on the app's current user
 * mode. The constructor reads the mode once into lc_Mode, and every later step checks it. In mode
 * "I" the editors are cleared, given placeholders and input masks, and left editable. In any other
 * mode they are made read-only. When the mode is blank and the app already holds a client code,
 * FillDetails fetches that client's data asynchronously and fills the editors and the debarred
 * grid from the reply.
 */
namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    using System;
    using System.Windows.Controls;
    using System.Windows.Media;
    using AppControls;
    using DevExpress.Xpf.Core;
    using Proxy = FenraTo.MasterProxy;

    using FenraTo.Master.ClientMaster;
    using Model;
    using System.Reflection;
    using System.Windows;
    using System.Collections.Generic;
    using System.Linq;
    using DevExpress.Xpf.Grid;

    public partial class LDBasicDataI : BaseControl, IBaseControl
    {
        /// <summary>
        /// Field initializers run before the constructor body, so a failed cast here throws outside
        /// the constructor's try block and is not logged by it.
        /// </summary>
        FenraTo.App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// Copied once from the app during construction, so later changes to the app's mode are not
        /// seen here. "I" selects the editable entry layout, and a blank value allows the automatic
        /// load.
        /// </summary>
        public string lc_Mode = string.Empty;
        public LDBasicDataI()
        {
            try
            {
                base.AllowMultipleInstance = false;
                this.InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // ReadOnlyFalse must run before ControlDisable is considered, because both set the
                // same editors' read-only flags and the last writer wins.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // The grid columns are built before any data can arrive, so the bindings exist
                // when FillDetails assigns the grid's ItemsSource.
                GridColumnGenerator();
                //fill data of this User's Client Code
                if (lc_Mode != "I") ControlDisable();
                // Only a blank mode triggers the load. Mode "I" never loads, and a non-blank mode
                // other than "I" leaves the fields read-only but empty. For example, mode "" with
                // a client code set gives read-only fields that are then filled.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode, app.ClientDet);
                }
            }
            #region Catch
            catch (Exception _Ex)
            {
                // The exception is logged and swallowed, so the control can still be shown partly
                // initialized.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
            #endregion
        }
        /// <summary>
        /// Starts the request and returns at once. The editors and grid are filled later, when the
        /// completed event fires.
        /// </summary>
        public void FillDetails(string tcClientCode, string tcClientName)
        {
            try
            {
                FenraTo.MasterProxy.MasterServiceClient loProxy = FenraTo.ServiceFactory.CreateMasterClient();
                // A new service client is created on each call, so this handler is attached only
                // to this call's client.
                loProxy.getjallaLorICompleted += (src, e) =>
                {
                    List<ListContainer> ldContainerParent = new List<ListContainer>();
                    // If either the error check or the unpacking fails, nothing on the form
                    // changes. This lambda runs after FillDetails has returned, so the try/catch
                    // around it does not cover exceptions thrown in here.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out ldContainerParent))
                    {
                        // The reply is a list of containers. Index 0 holds the client's
                        // teltevel record and index 1 holds the debarred rows.
                        if (ldContainerParent[0] != null)
                        {
                            List<JallaLorISC> laldInfo = DeCompressor.Execute<List<JallaLorISC>>(ldContainerParent[0].ListItem);
                            // Only the first row fills the editors; any further rows are ignored.
                            if (laldInfo.Count > 0)
                            {
                                txtBackOffice.Text = laldInfo.FirstOrDefault().cbackoffcode;
                                txtTerminalId.Text = laldInfo.FirstOrDefault().cterminalid;
                                cboFirmNo.Text = laldInfo.FirstOrDefault().cfirmnumber;
                                cboBranchCode.Text = laldInfo.FirstOrDefault().cbranchcode;
                                lblBranchName.Text = laldInfo.FirstOrDefault().cbranchname;
                                lblFamilyName.Text = laldInfo.FirstOrDefault().cfamilyname;
                                lblGroupName.Text = laldInfo.FirstOrDefault().cgroupname;
                                txtClientPrefix.Text = laldInfo.FirstOrDefault().cclientprefix;
                                txtBSEWebX.Text = laldInfo.FirstOrDefault().cbsewebx;
                                txtSubGroup.Text = laldInfo.FirstOrDefault().csubgroup;
                                txtChequePrintName.Text = laldInfo.FirstOrDefault().cchqprintname;
                                txtFamily.Text = laldInfo.FirstOrDefault().cfamily;
                                // The debarred grid is filled only when a teltevel record
                                // exists. A client with no record leaves the grid unchanged.
                                grdDebarred.ItemsSource = DeCompressor.Execute<List<JallaLorISC>>(ldContainerParent[1].ListItem);
                            }
                        }
                    }
                };
                // The third argument is the user-state object for the async call, passed here as
                // null.
                loProxy.getjallaLorIAsync(tcClientCode, tcClientName, null);
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #region Generate bacic Gridcolumn
        /// <summary>
        /// Each pipe-separated string lists one setting for each of 11 columns, by position. Entry
        /// i in every string must describe the same column. For example, the seventh entry gives
        /// "Pincode", width 100, type N2 and binding npincode. Adding or removing a column means
        /// editing all six strings together.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox sBox = new SearchBox();
                string columnName = "Debarred Code|Client Name|Address1|Address2|Address3|City|Pincode|Telephone1|Telephone2|Start Date|End Date";
                string columnWidth = "120|200|120|120|120|100|100|120|120|100|100";
                string columnDataType = "C|C|C|C|C|C|N2|C|C|D|D";
                // These names must match properties on the row objects that FillDetails assigns as
                // the grid's ItemsSource.
                string columnBinding = "CODE|ACCTNAME|add1|add2|add3|ccity|npincode|tel1|tel2|dtstart|dtenddate";
                string columnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string columnReadOnly = "N|N|N|N|N|N|N|N|N|N|N";
                sBox.Generate(columnName, columnBinding, columnVisible, columnWidth, columnDataType, columnReadOnly, grdDebarred);
            }
            #region Catch
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
            #endregion
        }
        #endregion

        /// <summary>
        /// Locks the nine editors. The label fields are left alone because they are only ever set
        /// in code.
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                this.txtBackOffice.IsReadOnly = true;
                this.txtTerminalId.IsReadOnly = true;
                this.cboFirmNo.IsReadOnly = true;
                this.cboBranchCode.IsReadOnly = true;
                this.txtClientPrefix.IsReadOnly = true;
                this.txtBSEWebX.IsReadOnly = true;
                this.txtSubGroup.IsReadOnly = true;
                this.txtChequePrintName.IsReadOnly = true;
                this.txtFamily.IsReadOnly = true;
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs from the constructor only when the mode is "I", so editmode ends up false and the
        /// editors become editable after being cleared and given placeholders. cboFirmNo's
        /// read-only state is not set here.
        /// </summary>
        void ReadOnlyFalse()
        {
            try
            {
                bool editmode = true;
                if (lc_Mode == "I")
                {
                    // Clearing happens before the placeholders are set, so each emptied editor
                    // shows its NullText.
                    ClearText();
                    editmode = false;
                }
                NullTextAdd();
                this.txtBackOffice.IsReadOnly = editmode;
                this.txtTerminalId.IsReadOnly = editmode;
                this.cboBranchCode.IsReadOnly = editmode;
                this.txtClientPrefix.IsReadOnly = editmode;
                this.txtBSEWebX.IsReadOnly = editmode;
                this.txtSubGroup.IsReadOnly = editmode;
                this.txtChequePrintName.IsReadOnly = editmode;
                this.txtFamily.IsReadOnly = editmode;
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Blanks eight editors and two labels only in mode "I". lblBranchName and cboFirmNo keep
        /// their values.
        /// </summary>
        void ClearText()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    this.txtBackOffice.Text = "";
                    this.txtTerminalId.Text = "";
                    this.cboBranchCode.Text = "";
                    this.txtClientPrefix.Text = "";
                    this.txtBSEWebX.Text = "";
                    this.txtSubGroup.Text = "";
                    this.txtChequePrintName.Text = "";
                    this.txtFamily.Text = "";
                    this.lblGroupName.Text = "";
                    this.lblFamilyName.Text = "";
                }
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In mode "I", sets placeholder text and regular-expression masks. For example, the prefix
        /// mask [A-Z]{1,4} accepts "ABCD" but rejects "AB1", and AllowNullInput still lets each
        /// masked field be left empty. In any other mode, the else branch removes placeholders and
        /// sets MaskType to None, so any text is accepted.
        /// </summary>
        void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    this.txtBackOffice.NullText = "TelteVel Code";
                    this.txtBackOffice.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    this.txtBackOffice.Mask = @"[A-Z0-9]{1,10}";
                    this.txtBackOffice.AllowNullInput = true;
                    this.txtBackOffice.MaskUseAsDisplayFormat = true;
                    txtBackOffice.SetToolTip("BackOffice Code");

                    this.txtTerminalId.NullText = "Terminal Code";
                    this.txtTerminalId.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    this.txtTerminalId.Mask = @"[A-Z0-9]{1,10}";
                    this.txtTerminalId.AllowNullInput = true;
                    this.txtTerminalId.MaskUseAsDisplayFormat = true;
                    txtTerminalId.SetToolTip("Terminal Code");

                    this.cboFirmNo.NullText = "Firm Number";
                    cboFirmNo.SetToolTip("Firm Number");

                    this.cboBranchCode.NullText = "Branch Code";
                    cboBranchCode.SetToolTip("Branch Code");

                    this.txtFamily.NullText = "Family Code";
                    txtFamily.SetToolTip("Family Code");

                    this.txtClientPrefix.NullText = "Prefix";
                    this.txtClientPrefix.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    this.txtClientPrefix.Mask = @"[A-Z]{1,4}";
                    this.txtClientPrefix.AllowNullInput = true;
                    this.txtClientPrefix.MaskUseAsDisplayFormat = true;
                    txtClientPrefix.SetToolTip("Client PreFix");

                    this.txtBSEWebX.NullText = "WebEx Code";
                    this.txtBSEWebX.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    this.txtBSEWebX.Mask = @"[A-Z0-9]{1,10}";
                    this.txtBSEWebX.AllowNullInput = true;
                    this.txtBSEWebX.MaskUseAsDisplayFormat = true;
                    txtBSEWebX.SetToolTip("BSE WebEx Code");

                    this.txtSubGroup.NullText = "Group Code";
                    this.txtSubGroup.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    this.txtSubGroup.Mask = @"[A-Z0-9]{1,10}";
                    this.txtSubGroup.AllowNullInput = true;
                    this.txtSubGroup.MaskUseAsDisplayFormat = true;
                    this.txtSubGroup.SetToolTip("Enter Single Alphabet & Press F2 for List of Group Code");

                    this.txtChequePrintName.NullText = "Print Name of Client ";
                    this.txtChequePrintName.MaskType = DevExpress.Xpf.Editors.MaskType.Regular;
                    // The character class allows uppercase letters, digits and spaces, from 1 to
                    // 50 characters.
                    this.txtChequePrintName.Mask = @"[A-Z 0-9 ]{1,50}";
                    this.txtChequePrintName.AllowNullInput = true;
                    this.txtChequePrintName.MaskUseAsDisplayFormat = true;
                    txtChequePrintName.SetToolTip("Name of Client on Cheque");
                }
                else
                {
                    // Placeholders are emptied so that read-only fields with no value show nothing
                    // instead of a hint.
                    this.txtBackOffice.NullText = "";
                    this.txtTerminalId.NullText = "";
                    this.txtClientPrefix.NullText = "";
                    this.txtBSEWebX.NullText = "";
                    this.txtSubGroup.NullText = "";
                    this.txtChequePrintName.NullText = "";

                    this.txtBackOffice.MaskShowPlaceHolders = false;
                    this.txtTerminalId.MaskShowPlaceHolders = false;
                    this.cboFirmNo.MaskShowPlaceHolders = false;
                    this.txtClientPrefix.MaskShowPlaceHolders = false;
                    this.txtBSEWebX.MaskShowPlaceHolders = false;
                    this.txtSubGroup.MaskShowPlaceHolders = false;
                    this.txtChequePrintName.MaskShowPlaceHolders = false;

                    txtBackOffice.SetToolTip("BackOffice Code");
                    txtTerminalId.SetToolTip("Terminal Code");
                    cboBranchCode.SetToolTip("Branch Code");
                    txtClientPrefix.SetToolTip("Client PreFix");
                    txtBSEWebX.SetToolTip("BSE WebEx Code");
                    txtSubGroup.SetToolTip("SUB Group Code");
                    txtChequePrintName.SetToolTip("Name of Client on Cheque");
                    txtFamily.SetToolTip("Family Code");

                    this.txtFamily.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtBackOffice.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtTerminalId.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.cboFirmNo.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtClientPrefix.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtBSEWebX.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtSubGroup.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtChequePrintName.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    this.txtFamily.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Walks the whole visual tree under lyoutCtrl and locks every TextEdit whose name starts
        /// with "txt", so "cbo" editors are skipped.
        /// </summary>
        public void TextDisable()
        {
            try
            {
                foreach (DevExpress.Xpf.Editors.TextEdit txt in GetChildren<DevExpress.Xpf.Editors.TextEdit>(this.lyoutCtrl))
                {
                    // A TextEdit with a blank name ends the whole walk, not just that item, so
                    // editors found after it stay unchanged.
                    if (String.IsNullOrWhiteSpace(txt.Name)) return;
                    // A name shorter than three characters makes Substring throw. The catch below
                    // logs it, and the walk stops there.
                    if (txt.Name.Substring(0, 3) == "txt")
                    {
                        txt.IsReadOnly = true;
                    }
                }
            }
            catch (Exception _Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_Ex.Message, _Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Lazy depth-first walk: each child is yielded before its own descendants, and matching
        /// children are still searched further down. The tree is read only as the caller
        /// enumerates, so it reflects only the elements already in the visual tree at that moment.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; ++i)
            {
                DependencyObject child = VisualTreeHelper.GetChild(d, i);
                if (child is T) yield return (T)child;
                foreach (T t in GetChildren<T>(child))
                    yield return t;
            }
        }
        #region IBaseControl Members

        /// <summary>
        /// An empty title is returned to the IBaseControl host.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }
        /// <summary>
        /// Returning null leaves no control for the host to focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }
        /// <summary>
        /// Nothing to release: the service client from FillDetails is local to each call and never
        /// stored on the control.
        /// </summary>
        public void Dispose() { }
        #endregion
    }
}
