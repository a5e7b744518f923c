/*
 * A WPF user control that shows a client's user-defined identifiers, partner and correspondence
 * contact values, and a grid of carry-forward brokerage rows. The constructor copies the
 * application-wide user mode into lc_Mode. In mode "I" it clears and unlocks the identifier and
 * notes editors and gives them input masks and placeholders. It always builds the grid columns,
 * but loads data only when a client code is set and the mode is blank. FillDetails sends
 * "ClientCode|InternalCode" to the master service and fills the editors and grid later, in the
 * completion handler. Each method catches its own exceptions and logs them instead of rethrowing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.Master.ClientMaster.MainMaster.JallaLor
{
    public partial class LDUserDefinedDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Cached reference to the running App; supplies Current_UserMode, ClientCode and
        /// InternalCode to the methods below.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Copied once in the constructor, so later changes to app.Current_UserMode are not seen
        /// here. ReadOnlyFalse and NullTextAdd both branch on the value "I", and the constructor
        /// loads data only when it is blank.
        /// </summary>
        public string lc_Mode = string.Empty;

        #region Constructor
        public LDUserDefinedDetails()
        {
            try
            {
                #region Control Settings
                AllowMultipleInstance = false;
                InitializeComponent();
                
                #endregion

                // Read after InitializeComponent because ReadOnlyFalse touches named editors that
                // exist only once the XAML has been loaded.
                lc_Mode = app.Current_UserMode;

                // Only mode "I" changes the editors, so in every other mode they keep the
                // read-only state and masks the XAML gives them.
                if (lc_Mode == "I")
                {
                    ReadOnlyFalse();
                }

                // Columns are defined in every mode, so the grid already has its bindings whenever
                // FillDetails later assigns ItemsSource.
                GridColumnGenerator();
                // For example, ClientCode "C1" with mode "" triggers a fetch, while "C1" with mode
                // "I" leaves the form blank for entry; an empty or whitespace client code never
                // fetches.
                if (!string.IsNullOrWhiteSpace(app.ClientCode) && string.IsNullOrWhiteSpace(lc_Mode))
                {
                    FillDetails(app.ClientCode);
                }
            }
            catch (Exception ex)
            {
                // The exception is only logged, so the control is still created even if a later
                // step (e.g. grid setup) failed.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                          System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion       
    
        #region Methods

        /// <summary>
        /// Returns at once; the textboxes and grid are filled only when the asynchronous call
        /// completes and the handler below runs.
        /// </summary>
        public void FillDetails(string tcClientCode)
        {
            try
            {
                // A new service client is created on each call, so handlers subscribed by earlier
                // calls do not accumulate on it.
                var objServiceasync = ServiceFactory.CreateMasterClient();

                // <ClientCode>|<InternalCode>
                string parameterString = app.ClientCode + '|' + app.InternalCode;

                // Subscribed before getUserDefineAsync is started, so the completion event cannot
                // be missed.
                objServiceasync.getUserDefineCompleted += (src, e) =>
                {
                    List<ListContainer> ListCntnr = null;

                    // Both checks must pass: ErrorHandle inspects e.Error and Execute unpacks
                    // e.Result into ListCntnr. Because && short-circuits, Execute is skipped after
                    // an error and nothing on screen changes.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                        DeCompressor.Execute(e.Result, out ListCntnr, false, ""))
                    {
                        #region Fill Details
                        // Container 0 is read as the detail record and container 1 as the grid
                        // rows; container 1 is read only when container 0 yields at least one
                        // record.
                        if (ListCntnr[0] != null)
                        {
                            List<UserDefineSC> Obj_List2Search;
                            Obj_List2Search = DeCompressor.Execute<List<UserDefineSC>>(ListCntnr[0].ListItem, "");
                            // An empty list leaves every textbox and the grid exactly as they were
                            // before the call.
                            if (Obj_List2Search.Count > 0)
                            {
                                // Only the first record is used; each FirstOrDefault call returns
                                // that same element.
                                txtIdentifier1.Text = Obj_List2Search.FirstOrDefault().cxuserdefined1;
                                txtIdentifier2.Text = Obj_List2Search.FirstOrDefault().cxuserdefined2;
                                txtIdentifier3.Text = Obj_List2Search.FirstOrDefault().cxuserdefined3;
                                txtIdentifier4.Text = Obj_List2Search.FirstOrDefault().cxuserdefined4;
                                txtIdentifier5.Text = Obj_List2Search.FirstOrDefault().cxuserdefined5;
                                txtIdentifier6.Text = Obj_List2Search.FirstOrDefault().cxuserdefined6;
                                txtIdentifier7.Text = Obj_List2Search.FirstOrDefault().cxuserdefined7;
                                txtIdentifier8.Text = Obj_List2Search.FirstOrDefault().cxuserdefined8;
                                txtIdentifier9.Text = Obj_List2Search.FirstOrDefault().cxuserdefined9;

                                // Partner and correspondence values are filled here too; the notes
                                // area is not set by this method.
                                txtldpartners.Text = Obj_List2Search.FirstOrDefault().CPARTNERSUID;
                                txtldcorrisd.Text = Obj_List2Search.FirstOrDefault().NCORRISDNUMBER;
                                txtldcorrstd.Text = Obj_List2Search.FirstOrDefault().CCORRSTDNO;
                                txtldcorrtel.Text = Obj_List2Search.FirstOrDefault().CCORRTEL1;

                                // These rows are shown through the columns built in
                                // GridColumnGenerator, which bind to CEXCHANGE, CBOOKTYPE,
                                // CBROKERAGE and CPRODDESC.
                                grdCarryFwdBrok.ItemsSource = DeCompressor.Execute<List<UserDefineSC>>(ListCntnr[1].ListItem, "");
                            }

                        }

                        #endregion
                    }

                };

                objServiceasync.getUserDefineAsync(parameterString);

            }
            catch (Exception ex)
            {
                // Covers only client creation and starting the call; exceptions thrown inside the
                // completion handler happen later, outside this try block.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Describes four columns as parallel pipe-delimited strings, where segment i of each
        /// string belongs to column i. For example, column two has the caption "Book Type", width
        /// 120, alignment "C", binding CBOOKTYPE, read-only "Y" and default "N".
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox sserviceobj = new SearchBox();

                string str_fiedlName = string.Empty;
                string str_width = string.Empty;
                string str_alignment = string.Empty;
                string str_binding = string.Empty;
                string str_permissionreadonly = string.Empty;
                string is_Default = string.Empty;

                // Adding or removing a column means editing the same position in all six strings,
                // or the segments stop lining up.
                str_fiedlName = "Exchange|Book Type|Brokerage|Product Description";
                str_width = "120|120|100|170";
                str_alignment = "C|C|C|C";
                str_binding = "CEXCHANGE|CBOOKTYPE|CBROKERAGE|CPRODDESC";
                str_permissionreadonly = "Y|Y|Y|Y";
                is_Default = "N|N|N|N";

                // The arguments are passed in the order name, binding, read-only, width,
                // alignment, default, which differs from the order the strings are declared above.
                sserviceobj.Generate(str_fiedlName, str_binding, str_permissionreadonly, str_width,
                    str_alignment, is_Default, this.grdCarryFwdBrok, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                          System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets IsReadOnly on the nine identifier editors and the notes area: in mode "I" they are
        /// cleared and made editable, otherwise they are made read-only.
        /// </summary>
        private void ReadOnlyFalse()
        {
            try
            {
                bool blnOption = true;

                if (lc_Mode == "I")
                {
                    // Clearing happens before unlocking, so a new entry never starts with leftover
                    // text.
                    ClearText();
                    blnOption = false;
                }

                // The masks and placeholders are set up for the same mode before the read-only
                // state changes.
                NullTextAdd();
                txtIdentifier1.IsReadOnly = blnOption;
                txtIdentifier2.IsReadOnly = blnOption;
                txtIdentifier3.IsReadOnly = blnOption;
                txtIdentifier4.IsReadOnly = blnOption;
                txtIdentifier5.IsReadOnly = blnOption;
                txtIdentifier6.IsReadOnly = blnOption;
                txtIdentifier7.IsReadOnly = blnOption;
                txtIdentifier8.IsReadOnly = blnOption;
                txtIdentifier9.IsReadOnly = blnOption;
                txtAreaNotes.IsReadOnly = blnOption;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                      System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Empties only the nine identifier editors and the notes area; the partner and
        /// correspondence fields and the grid keep their contents.
        /// </summary>
        private void ClearText()
        {
            try
            {
                txtIdentifier1.Text = "";
                txtIdentifier2.Text = "";
                txtIdentifier3.Text = "";
                txtIdentifier4.Text = "";
                txtIdentifier5.Text = "";
                txtIdentifier6.Text = "";
                txtIdentifier7.Text = "";
                txtIdentifier8.Text = "";
                txtIdentifier9.Text = "";
                txtAreaNotes.Text = "";
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                     System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// In mode "I", gives each identifier and notes editor a placeholder, a regex mask and a
        /// tooltip; in any other mode it removes placeholders and masks.
        /// </summary>
        private void NullTextAdd()
        {
            try
            {
                if (lc_Mode == "I")
                {
                    String str_ToolTip;
                    String str_mask;
                    #region NullAdd
                    txtIdentifier1.NullText = "User Defined Label";
	                txtIdentifier1.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                // Accepts 1 to 20 characters that are uppercase letters, digits or spaces;
	                // "ACC 42" matches, while "acc" or a 21-character value does not.
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier1.Mask= str_mask;
	                // Lets the editor stay empty even though the mask requires at least one
	                // character.
	                txtIdentifier1.AllowNullInput=true;
	                // The mask also formats the displayed text, not only the text being typed.
	                txtIdentifier1.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier1. SetToolTip( str_ToolTip);


                    txtIdentifier2.NullText = "User Defined Label";
	                txtIdentifier2.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier2.Mask= str_mask;
	                txtIdentifier2.AllowNullInput=true;
	                txtIdentifier2.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier2. SetToolTip( str_ToolTip);

                    txtIdentifier3.NullText = "User Defined Label";
	                txtIdentifier3.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier3.Mask= str_mask;
	                txtIdentifier3.AllowNullInput=true;
	                txtIdentifier3.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier3. SetToolTip( str_ToolTip);

                    txtIdentifier4.NullText = "User Defined Label";
	                txtIdentifier4.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier4.Mask= str_mask;
	                txtIdentifier4.AllowNullInput=true;
	                txtIdentifier4.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier4. SetToolTip( str_ToolTip);


                    txtIdentifier5.NullText = "User Defined Label";
	                txtIdentifier5.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier5.Mask= str_mask;
	                txtIdentifier5.AllowNullInput=true;
	                txtIdentifier5.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier5. SetToolTip( str_ToolTip);

                    txtIdentifier6.NullText = "User Defined Label";
	                txtIdentifier6.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier6.Mask= str_mask;
	                txtIdentifier6.AllowNullInput=true;
	                txtIdentifier6.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier6. SetToolTip( str_ToolTip);


                    txtIdentifier7.NullText = "User Defined Label";
	                txtIdentifier7.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier7.Mask= str_mask;
	                txtIdentifier7.AllowNullInput=true;
	                txtIdentifier7.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier7. SetToolTip( str_ToolTip);

                    txtIdentifier8.NullText = "User Defined Label";
	                txtIdentifier8.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier8.Mask= str_mask;
	                txtIdentifier8.AllowNullInput=true;
	                txtIdentifier8.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier8. SetToolTip( str_ToolTip);

                    txtIdentifier9.NullText = "User Defined Label";
	                txtIdentifier9.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,20}";
	                txtIdentifier9.Mask= str_mask;
	                txtIdentifier9.AllowNullInput=true;
	                txtIdentifier9.MaskUseAsDisplayFormat=true;
	                str_ToolTip="User Defined Label";
	                txtIdentifier9. SetToolTip( str_ToolTip);

                    // The notes area gets the same character set as the identifiers, but up to 200
                    // characters.
                    txtAreaNotes.NullText = "Miscellaneous Notes";
	                txtAreaNotes.MaskType=DevExpress.Xpf.Editors.MaskType.RegEx;
	                str_mask=@"[A-Z 0-9]{1,200}";
	                txtAreaNotes.Mask= str_mask;
	                txtAreaNotes.AllowNullInput=true;
	                txtAreaNotes.MaskUseAsDisplayFormat=true;
	                str_ToolTip="Miscellaneous Notes";
	                txtAreaNotes. SetToolTip( str_ToolTip);
 
                    #endregion NullAdd
                }
                else
                {
                    #region NullRemove
                    // The branch for modes other than "I" blanks the placeholders, hides mask
                    // placeholders and sets MaskType to None, so values loaded by FillDetails are
                    // shown without regex masking.
                    txtIdentifier1.NullText = "";
                    txtIdentifier2.NullText = "";
                    txtIdentifier3.NullText = "";
                    txtIdentifier4.NullText = "";
                    txtIdentifier5.NullText = "";
                    txtIdentifier6.NullText = "";
                    txtIdentifier7.NullText = "";
                    txtIdentifier8.NullText = "";
                    txtIdentifier9.NullText = "";
                    txtAreaNotes.NullText = "";

	                txtIdentifier1.MaskShowPlaceHolders=false;
	                txtIdentifier2.MaskShowPlaceHolders=false;
	                txtIdentifier3.MaskShowPlaceHolders=false;
	                txtIdentifier4.MaskShowPlaceHolders=false;
	                txtIdentifier5.MaskShowPlaceHolders=false;
	                txtIdentifier6.MaskShowPlaceHolders=false;
	                txtIdentifier7.MaskShowPlaceHolders=false;
	                txtIdentifier8.MaskShowPlaceHolders=false;
	                txtIdentifier9.MaskShowPlaceHolders=false;
	                txtAreaNotes.MaskShowPlaceHolders=false;

	                txtIdentifier1.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier2.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier3.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier4.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier5.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier6.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier7.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier8.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtIdentifier9.MaskType=DevExpress.Xpf.Editors.MaskType.None;
	                txtAreaNotes.MaskType=DevExpress.Xpf.Editors.MaskType.None;
                    #endregion NullRemove
                }

                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                          System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members
        /// <summary>
        /// Returns an empty title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }
        /// <summary>
        /// No control is named for default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases nothing; the service clients created in FillDetails are not held by this
        /// control.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion
    }
}
