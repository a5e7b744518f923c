/*
 * A WPF/DevExpress user control that shows 21 text editors, txtIdentifier10 through
 * txtIdentifier30, for one client's user-defined values. The constructor reads the mode string
 * from the application object and picks one of two paths. Mode "I" clears and unlocks the editors,
 * then gives them an input mask and placeholder text through ReadOnlyFalse, ClearText and
 * NullTextAdd. A blank mode with a non-blank client code starts an asynchronous service call in
 * FillDetails, which copies the first returned record into the editors. Every method catches its
 * own exceptions and writes them to the error log instead of rethrowing.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Layout.Core;
using TalteTra;
using Model;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using AppControls;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    /// <summary>
    /// Interaction logic for LDUserDefinedDetailsII.xaml
    /// </summary>
    public partial class LDUserDefinedDetailsII : BaseControl, IBaseControl
    {
        /// <summary>
        /// The running application object is cached once per control; it supplies both the mode and
        /// the client code read by the constructor.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// The mode is read in the constructor and checked again, at call time, by ReadOnlyFalse
        /// and NullTextAdd; because the field is public, outside code that changes it later changes
        /// which branch those methods take.
        /// </summary>
        public string lc_Mode = string.Empty;
        public LDUserDefinedDetailsII()
        {
            try
            {
                this.AllowMultipleInstance = false;
                // InitializeComponent creates the txtIdentifier editors declared in XAML, so it
                // must run before any of the mode handling below touches them.
                InitializeComponent();
                lc_Mode = app.Current_UserMode;
                // Only the exact string "I" selects editable entry; any other value, including
                // lower-case "i", skips this step.
                if(lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }
                // Both conditions must hold, so mode "I" never loads data here, and neither does
                // any other non-blank mode. For example, a stored client code with a blank mode
                // loads data; the same code with mode "I" leaves the editors empty and editable.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // The constructor catch logs the message, stack trace and the reflected method
                // name, which for a constructor is ".ctor"; the control is still created even if a
                // step above failed.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }
        /// <summary>
        /// Loads the user-defined values for the given client code and writes them into the editors
        /// once the service replies. The method returns at once, before the reply arrives, so
        /// callers cannot rely on the editors being filled when it returns.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A fresh proxy is made on each call, so the completion handler attached below
                // belongs only to this request and handlers do not pile up across calls.
                MasterServiceClient copymasterProxy = ServiceFactory.CreateMasterClient();

                // The handler must be attached before the async call is started, or a quick reply
                // could complete with no listener. Exceptions thrown inside it when it runs later
                // are not caught by the surrounding try block, which only covers attaching the
                // handler and starting the call.
                copymasterProxy.getUserDefineDetailIICompleted += (src, e) =>
                {
                    List<UserDefineDetailsIISC> lo_cldt = new List<UserDefineDetailsIISC>();

                    // Both helper calls must return true before any editor is touched. The second
                    // one unpacks the raw result into lo_cldt, and when either check fails the
                    // editors keep whatever text they already had.
                    if (DeCompressor.ErrorHandle(e.Error) &&
                       DeCompressor.Execute<List<UserDefineDetailsIISC>>(e.Result, out lo_cldt))
                    {
                        // A null list after unpacking also leaves the editors unchanged.
                        if (lo_cldt != null)
                        {
                            var lst = lo_cldt;
                            // The Count guard makes sure FirstOrDefault below returns an element
                            // rather than null. An empty list changes nothing.
                            if (lst.Count > 0)
                            {
                                // Only the first record is used, and any further records are
                                // ignored. Each numbered property goes to the editor with the same
                                // number, 10 through 30, and a null property value is assigned to
                                // that editor as is.
                                txtIdentifier10.Text = lst.FirstOrDefault().cxuserdefined10;
                                txtIdentifier11.Text = lst.FirstOrDefault().cxuserdefined11;
                                txtIdentifier12.Text = lst.FirstOrDefault().cxuserdefined12;
                                txtIdentifier13.Text = lst.FirstOrDefault().cxuserdefined13;
                                txtIdentifier14.Text = lst.FirstOrDefault().cxuserdefined14;
                                txtIdentifier15.Text = lst.FirstOrDefault().cxuserdefined15;
                                txtIdentifier16.Text = lst.FirstOrDefault().cxuserdefined16;
                                txtIdentifier17.Text = lst.FirstOrDefault().cxuserdefined17;
                                txtIdentifier18.Text = lst.FirstOrDefault().cxuserdefined18;
                                txtIdentifier19.Text = lst.FirstOrDefault().cxuserdefined19;
                                txtIdentifier20.Text = lst.FirstOrDefault().cxuserdefined20;
                                txtIdentifier21.Text = lst.FirstOrDefault().cxuserdefined21;
                                txtIdentifier22.Text = lst.FirstOrDefault().cxuserdefined22;
                                txtIdentifier23.Text = lst.FirstOrDefault().cxuserdefined23;
                                txtIdentifier24.Text = lst.FirstOrDefault().cxuserdefined24;
                                txtIdentifier25.Text = lst.FirstOrDefault().cxuserdefined25;
                                txtIdentifier26.Text = lst.FirstOrDefault().cxuserdefined26;
                                txtIdentifier27.Text = lst.FirstOrDefault().cxuserdefined27;
                                txtIdentifier28.Text = lst.FirstOrDefault().cxuserdefined28;
                                txtIdentifier29.Text = lst.FirstOrDefault().cxuserdefined29;
                                txtIdentifier30.Text = lst.FirstOrDefault().cxuserdefined30;
                            }
                        }
                    }

                };
                // The client code is the only request argument; the second argument is the user
                // state passed back with the completion event, and it is left null because the
                // handler does not use it.
                copymasterProxy.getUserDefineDetailIIAsync(tcClientCode, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Prepares the editors for entry. In mode "I" it clears them and makes them writable;
        /// otherwise it leaves the text and makes them read-only. The order matters: text is
        /// cleared first, then NullTextAdd sets masks or removes them, and only then is the
        /// read-only state applied.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                // The flag starts as read-only and turns writable only for mode "I". From the
                // constructor this method runs only in that mode, so there it always unlocks the
                // editors.
                bool readonlyUD = true;
                if (lc_Mode == "I")
                {
                    // Clearing comes before NullTextAdd installs the masks, so the new masks are
                    // applied to empty editors rather than to text loaded earlier.
                    ClearText();
                    readonlyUD = false;
                }
                // NullTextAdd checks the mode again by itself, so its masked or unmasked branch
                // always matches the read-only choice made here.
                NullTextAdd();
                // The same flag is written to all 21 editors, 10 through 30. An editor added to
                // the XAML would also need a line in this block, in ClearText and in both branches
                // of NullTextAdd.
                txtIdentifier10.IsReadOnly = readonlyUD;
                txtIdentifier11.IsReadOnly = readonlyUD;
                txtIdentifier12.IsReadOnly = readonlyUD;
                txtIdentifier13.IsReadOnly = readonlyUD;
                txtIdentifier14.IsReadOnly = readonlyUD;
                txtIdentifier15.IsReadOnly = readonlyUD;
                txtIdentifier16.IsReadOnly = readonlyUD;
                txtIdentifier17.IsReadOnly = readonlyUD;
                txtIdentifier18.IsReadOnly = readonlyUD;
                txtIdentifier19.IsReadOnly = readonlyUD;
                txtIdentifier20.IsReadOnly = readonlyUD;
                txtIdentifier21.IsReadOnly = readonlyUD;
                txtIdentifier22.IsReadOnly = readonlyUD;
                txtIdentifier23.IsReadOnly = readonlyUD;
                txtIdentifier24.IsReadOnly = readonlyUD;
                txtIdentifier25.IsReadOnly = readonlyUD;
                txtIdentifier26.IsReadOnly = readonlyUD;
                txtIdentifier27.IsReadOnly = readonlyUD;
                txtIdentifier28.IsReadOnly = readonlyUD;
                txtIdentifier29.IsReadOnly = readonlyUD;
                txtIdentifier30.IsReadOnly = readonlyUD;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Empties all 21 editors. It is called only from ReadOnlyFalse, and only in mode "I", so
        /// data shown in other modes is never cleared here.
        /// </summary>
        private void ClearText()
        {
            try
            {
                // Each editor gets an empty string rather than null; with AllowNullInput turned on
                // afterwards, the editor can still be left blank when entry is finished.
                txtIdentifier10.Text = "";
                txtIdentifier11.Text = "";
                txtIdentifier12.Text = "";
                txtIdentifier13.Text = "";
                txtIdentifier14.Text = "";
                txtIdentifier15.Text = "";
                txtIdentifier16.Text = "";
                txtIdentifier17.Text = "";
                txtIdentifier18.Text = "";
                txtIdentifier19.Text = "";
                txtIdentifier20.Text = "";
                txtIdentifier21.Text = "";
                txtIdentifier22.Text = "";
                txtIdentifier23.Text = "";
                txtIdentifier24.Text = "";
                txtIdentifier25.Text = "";
                txtIdentifier26.Text = "";
                txtIdentifier27.Text = "";
                txtIdentifier28.Text = "";
                txtIdentifier29.Text = "";
                txtIdentifier30.Text = "";
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Sets up how each editor accepts and shows input, depending on the mode. Mode "I" gives
        /// each one a regular-expression mask, a placeholder and a tooltip. Any other mode clears
        /// the placeholder and turns masking off, so stored values show as plain text.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    // The placeholder text is shown while the editor holds no value, telling the
                    // user what the empty field is for.
                    txtIdentifier10.NullText = "User Defined Label";
                    // The RegEx mask type makes the Mask string below act as a regular expression
                    // that limits what can be typed.
                    txtIdentifier10.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    // The pattern accepts 1 to 20 characters, each an upper-case letter A to Z, a
                    // space or a digit. For example "REF 42" (6 characters) fits, while a 21st
                    // character or a lower-case letter does not match.
                    txtIdentifier10.Mask = "[A-Z 0-9]{1,20}";
                    // The pattern needs at least one character, but with null input allowed an
                    // editor can still be left empty instead of failing the mask.
                    txtIdentifier10.AllowNullInput = true;
                    // With this set, the mask also controls how the value looks when the editor is
                    // not being edited, not only during typing.
                    txtIdentifier10.MaskUseAsDisplayFormat = true;
                    txtIdentifier10.SetToolTip("User Defined Label");

                    // The rest of this branch repeats the same six settings for editors 11 through
                    // 30. The placeholder, pattern and tooltip text must be changed in every block
                    // to stay consistent.
                    txtIdentifier11.NullText = "User Defined Label";
                    txtIdentifier11.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier11.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier11.AllowNullInput = true;
                    txtIdentifier11.MaskUseAsDisplayFormat = true;
                    txtIdentifier11.SetToolTip("User Defined Label");

                    txtIdentifier12.NullText = "User Defined Label";
                    txtIdentifier12.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier12.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier12.AllowNullInput = true;
                    txtIdentifier12.MaskUseAsDisplayFormat = true;
                    txtIdentifier12.SetToolTip("User Defined Label");


                    txtIdentifier13.NullText = "User Defined Label";
                    txtIdentifier13.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier13.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier13.AllowNullInput = true;
                    txtIdentifier13.MaskUseAsDisplayFormat = true;
                    txtIdentifier13.SetToolTip("User Defined Label");


                    txtIdentifier14.NullText = "User Defined Label";
                    txtIdentifier14.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier14.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier14.AllowNullInput = true;
                    txtIdentifier14.MaskUseAsDisplayFormat = true;
                    txtIdentifier14.SetToolTip("User Defined Label");

                    txtIdentifier15.NullText = "User Defined Label";
                    txtIdentifier15.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier15.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier15.AllowNullInput = true;
                    txtIdentifier15.MaskUseAsDisplayFormat = true;
                    txtIdentifier15.SetToolTip("User Defined Label");

                    txtIdentifier16.NullText = "User Defined Label";
                    txtIdentifier16.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier16.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier16.AllowNullInput = true;
                    txtIdentifier16.MaskUseAsDisplayFormat = true;
                    txtIdentifier16.SetToolTip("User Defined Label");

                    txtIdentifier17.NullText = "User Defined Label";
                    txtIdentifier17.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier17.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier17.AllowNullInput = true;
                    txtIdentifier17.MaskUseAsDisplayFormat = true;
                    txtIdentifier17.SetToolTip("User Defined Label");

                    txtIdentifier18.NullText = "User Defined Label";
                    txtIdentifier18.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier18.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier18.AllowNullInput = true;
                    txtIdentifier18.MaskUseAsDisplayFormat = true;
                    txtIdentifier18.SetToolTip("User Defined Label");

                    txtIdentifier19.NullText = "User Defined Label";
                    txtIdentifier19.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier19.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier19.AllowNullInput = true;
                    txtIdentifier19.MaskUseAsDisplayFormat = true;
                    txtIdentifier19.SetToolTip("User Defined Label");

                    txtIdentifier20.NullText = "User Defined Label";
                    txtIdentifier20.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier20.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier20.AllowNullInput = true;
                    txtIdentifier20.MaskUseAsDisplayFormat = true;
                    txtIdentifier20.SetToolTip("User Defined Label");


                    txtIdentifier21.NullText = "User Defined Label";
                    txtIdentifier21.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier21.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier21.AllowNullInput = true;
                    txtIdentifier21.MaskUseAsDisplayFormat = true;
                    txtIdentifier21.SetToolTip("User Defined Label");

                    txtIdentifier22.NullText = "User Defined Label";
                    txtIdentifier22.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier22.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier22.AllowNullInput = true;
                    txtIdentifier22.MaskUseAsDisplayFormat = true;
                    txtIdentifier22.SetToolTip("User Defined Label");

                    txtIdentifier23.NullText = "User Defined Label";
                    txtIdentifier23.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier23.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier23.AllowNullInput = true;
                    txtIdentifier23.MaskUseAsDisplayFormat = true;
                    txtIdentifier23.SetToolTip("User Defined Label");

                    txtIdentifier24.NullText = "User Defined Label";
                    txtIdentifier24.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier24.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier24.AllowNullInput = true;
                    txtIdentifier24.MaskUseAsDisplayFormat = true;
                    txtIdentifier24.SetToolTip("User Defined Label");


                    txtIdentifier25.NullText = "User Defined Label";
                    txtIdentifier25.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier25.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier25.AllowNullInput = true;
                    txtIdentifier25.MaskUseAsDisplayFormat = true;
                    txtIdentifier25.SetToolTip("User Defined Label");

                    txtIdentifier26.NullText = "User Defined Label";
                    txtIdentifier26.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier26.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier26.AllowNullInput = true;
                    txtIdentifier26.MaskUseAsDisplayFormat = true;
                    txtIdentifier26.SetToolTip("User Defined Label");

                    txtIdentifier27.NullText = "User Defined Label";
                    txtIdentifier27.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier27.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier27.AllowNullInput = true;
                    txtIdentifier27.MaskUseAsDisplayFormat = true;
                    txtIdentifier27.SetToolTip("User Defined Label");

                    txtIdentifier28.NullText = "User Defined Label";
                    txtIdentifier28.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier28.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier28.AllowNullInput = true;
                    txtIdentifier28.MaskUseAsDisplayFormat = true;
                    txtIdentifier28.SetToolTip("User Defined Label");

                    txtIdentifier29.NullText = "User Defined Label";
                    txtIdentifier29.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier29.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier29.AllowNullInput = true;
                    txtIdentifier29.MaskUseAsDisplayFormat = true;
                    txtIdentifier29.SetToolTip("User Defined Label");

                    txtIdentifier30.NullText = "User Defined Label";
                    txtIdentifier30.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                    txtIdentifier30.Mask = "[A-Z 0-9]{1,20}";
                    txtIdentifier30.AllowNullInput = true;
                    txtIdentifier30.MaskUseAsDisplayFormat = true;
                    txtIdentifier30.SetToolTip("User Defined Label");
                }
                else
                {
                    // Non-entry mode: an empty placeholder means an editor with no value shows
                    // nothing instead of the "User Defined Label" prompt.
                    txtIdentifier10.NullText = "";
                    txtIdentifier11.NullText = "";
                    txtIdentifier12.NullText = "";
                    txtIdentifier13.NullText = "";
                    txtIdentifier14.NullText = "";
                    txtIdentifier15.NullText = "";
                    txtIdentifier16.NullText = "";
                    txtIdentifier17.NullText = "";
                    txtIdentifier18.NullText = "";
                    txtIdentifier19.NullText = "";
                    txtIdentifier20.NullText = "";
                    txtIdentifier21.NullText = "";
                    txtIdentifier22.NullText = "";
                    txtIdentifier23.NullText = "";
                    txtIdentifier24.NullText = "";
                    txtIdentifier25.NullText = "";
                    txtIdentifier26.NullText = "";
                    txtIdentifier27.NullText = "";
                    txtIdentifier28.NullText = "";
                    txtIdentifier29.NullText = "";
                    txtIdentifier30.NullText = "";

                    // Placeholder characters are turned off so an unmasked editor does not show
                    // mask hints around its value.
                    txtIdentifier10.MaskShowPlaceHolders = false;
                    txtIdentifier11.MaskShowPlaceHolders = false;
                    txtIdentifier12.MaskShowPlaceHolders = false;
                    txtIdentifier13.MaskShowPlaceHolders = false;
                    txtIdentifier14.MaskShowPlaceHolders = false;
                    txtIdentifier15.MaskShowPlaceHolders = false;
                    txtIdentifier16.MaskShowPlaceHolders = false;
                    txtIdentifier17.MaskShowPlaceHolders = false;
                    txtIdentifier18.MaskShowPlaceHolders = false;
                    txtIdentifier19.MaskShowPlaceHolders = false;
                    txtIdentifier20.MaskShowPlaceHolders = false;
                    txtIdentifier21.MaskShowPlaceHolders = false;
                    txtIdentifier22.MaskShowPlaceHolders = false;
                    txtIdentifier23.MaskShowPlaceHolders = false;
                    txtIdentifier24.MaskShowPlaceHolders = false;
                    txtIdentifier25.MaskShowPlaceHolders = false;
                    txtIdentifier26.MaskShowPlaceHolders = false;
                    txtIdentifier27.MaskShowPlaceHolders = false;
                    txtIdentifier28.MaskShowPlaceHolders = false;
                    txtIdentifier29.MaskShowPlaceHolders = false;
                    txtIdentifier30.MaskShowPlaceHolders = false;

                    // MaskType None drops the regular-expression mask, so values loaded from the
                    // service show as they are even if they would not match the entry pattern.
                    txtIdentifier10.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier11.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier12.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier13.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier14.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier15.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier16.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier17.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier18.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier19.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier20.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier21.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier22.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier23.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier24.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier25.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier26.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier27.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier28.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier29.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                    txtIdentifier30.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                }

            }
            catch (Exception ex)
            {
                // A failure part way through this method leaves the editors before the failing
                // line configured and the rest unchanged, because the exception is only logged.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Part of the IBaseControl contract. This control always returns an empty title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Returns null, so the control names no editor to receive focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }


        /// <summary>
        /// Empty body: the control releases nothing when disposed, and each proxy made in
        /// FillDetails is not kept after that method returns.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion
    }
}
